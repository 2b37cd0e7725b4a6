' Copies calibration-module range rows into the MODRANGE table inside a caller-supplied OleDb
' connection and transaction, taking them from a module model's standard ranges or from another
' module's existing MODRANGE rows. Each copier reads the source rows, turns each row into SQL
' literal text, closes the reader, and then issues one INSERT per row. RefreshModRange either
' rebuilds a module's rows or only moves them to a new module code, depending on
' CheckModRangeDataChanged. Delete, reassign and insert all enlist in the same transaction, so the
' caller's commit or rollback covers the whole refresh.
Option Strict Off
Option Explicit On

Imports ValtaRa
Imports ValleRo.Helpers

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region "Class Utility Functions/Methods"

    ''' <summary>
    ''' Turns every comma in sValue into a period so a number formatted by CStr under a
    ''' comma-decimal culture becomes a valid SQL literal, e.g. "12,5" becomes "12.5". A string with
    ''' no comma, including an empty one, comes back unchanged.
    ''' </summary>
    Private Function sSQLDecimalPoint(ByVal sValue As String) As String

        Do While InStr(sValue, ",") > 0
            ' The Mid statement overwrites one character in place; the loop ends once InStr finds
            ' no comma left.
            Mid(sValue, InStr(sValue, ","), 1) = "."
        Loop

        sSQLDecimalPoint = sValue

    End Function

#End Region
#Region "ModRange Refresh"

    ''' <summary>
    ''' Inserts one MODRANGE row for each STDRANGE row of the module model that calibration module
    ''' modCode points to, marking each row with ISMANUFSPEC = 1.
    ''' </summary>
    Private Sub AddModRangeFromStdRange(ByVal modCode As Integer, _
                                    ByVal connection As System.Data.IDbConnection, _
                                    ByVal transaction As System.Data.IDbTransaction)

        Dim sSQLString As New System.Text.StringBuilder

        Dim dbCommand As System.Data.IDbCommand = Nothing
        Dim dataReader As System.Data.IDataReader = Nothing
        Dim isFirstRow As Boolean
        Dim ValueList As Collection
        Dim colClause As System.Text.StringBuilder
        Dim valClause As System.Text.StringBuilder
        Dim i As Integer
        Dim recordData As String

        Try

            With sSQLString
                .Append(" SELECT STDRANGE.CODE, STDRANGE.MODULEMODELCODE , STDRANGE.CALIBRATORMODELCODE , STDRANGE.RANGENAME , STDRANGE.QUANTITYCODE , STDRANGE.DIOMCODE , STDRANGE.RANGE0 , STDRANGE.RANGE100 , STDRANGE.RANGEUNITCODE , STDRANGE.PTYPECODE , STDRANGE.TEMPSCALECODE , STDRANGE.STYPECODE , STDRANGE.RJMODECODE , STDRANGE.RJVALUE , STDRANGE.RJUNITCODE , STDRANGE.WIRECOUNTCODE , STDRANGE.EXTSTYPECODE , STDRANGE.EXTWIRECOUNTCODE , STDRANGE.MINOPTEMP , STDRANGE.MAXOPTEMP , STDRANGE.MINREFTEMP , STDRANGE.MAXREFTEMP , STDRANGE.TEMPCOEFF , STDRANGE.TEMPCOEFFRESOLUTION , STDRANGE.TEMPUNITCODE , STDRANGE.BASEERROR , STDRANGE.BASEERRORRESOLUTION , STDRANGE.RELATIVEERROR , STDRANGE.RELATIVEERRORRESOLUTION , STDRANGE.SUPERPOSMETHODCODE , STDRANGE.SPECFORMCODE FROM CALMODULE INNER JOIN ")
                .Append(" MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE INNER JOIN ")
                .Append(" STDRANGE ON MODULEMODEL.CODE = STDRANGE.MODULEMODELCODE ")
                ' modCode is an Integer, so concatenating it can only add digits and a sign to the
                ' WHERE clause.
                .Append(" WHERE (CALMODULE.CODE = " & CStr(modCode) & ")")
            End With

            dbCommand = New System.Data.OleDb.OleDbCommand(sSQLString.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            dataReader = dbCommand.ExecuteReader(CommandBehavior.SingleResult)

            isFirstRow = True

            ValueList = New Collection
            colClause = New System.Text.StringBuilder
            valClause = New System.Text.StringBuilder

            While dataReader.Read()

                ' Cleared for each row, because valClause is reused and each row's text is stored
                ' separately in ValueList.
                valClause.Length = 0

                For i = 0 To dataReader.FieldCount - 1

                    ' The standard range's own key and owning-model columns are left out; the new
                    ' row gets its own module link through CALMODULECODE below.
                    If dataReader.GetName(i) <> "MODULEMODELCODE" And _
                        dataReader.GetName(i) <> "CALIBRATORMODELCODE" And _
                        dataReader.GetName(i) <> "CODE" Then

                        ' The column list is built only from the first row, since every row of one
                        ' reader has the same fields. Its order matches the value order, so names
                        ' and values stay aligned.
                        If isFirstRow Then

                            With colClause
                                .Append(dataReader.GetName(i))
                                .Append(",")
                            End With
                        End If

                        If Not IsDBNull(dataReader.GetValue(i)) Then

                            With valClause
                                ' Strings become N'...' Unicode literals after passing through
                                ' DuplicateApostrophe; other types go through CStr and the
                                ' comma-to-period conversion. For example, RANGENAME "0-10 V" and
                                ' RANGE100 10.5 become N'0-10 V',10.5,
                                If TypeOf dataReader.GetValue(i) Is System.String Then
                                    .Append("N'" & DuplicateApostrophe(CStr(dataReader.GetValue(i))) & "'")
                                Else
                                    .Append(sSQLDecimalPoint(CStr(dataReader.GetValue(i))))
                                End If
                                .Append(",")
                            End With

                        Else
                            ' A DBNull field becomes the keyword NULL, so the value count still
                            ' matches the column list.
                            valClause.Append("NULL,")
                        End If
                    End If
                Next

                isFirstRow = False

                ' A Collection Add with no key accepts repeated entries, so two identical source
                ' rows still produce two inserts.
                ValueList.Add(valClause.ToString, Nothing, Nothing, Nothing)

            End While


            ' The reader is closed before any INSERT runs, which leaves the connection free for
            ' the new commands.
            dataReader.Close()

            If ValueList.Count > 0 Then
                For Each recordData In ValueList

                    ' Both clauses end with a comma, so the fixed columns fit straight on. With
                    ' modCode 42 the VALUES part ends in "...,10.5,42,1)". If no source row was
                    ' read, ValueList is empty and nothing is inserted.
                    dbCommand = New System.Data.OleDb.OleDbCommand("INSERT INTO MODRANGE (" & colClause.ToString & "CALMODULECODE,ISMANUFSPEC" & ")" & " VALUES(" & recordData & modCode & ",1)", CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
                    dbCommand.ExecuteNonQuery()
                    dbCommand.Dispose()
                Next
            End If

        Catch e As OleDb.OleDbException
            Throw

        Finally

            ' This releases the reader and the last command when an exception leaves the loop
            ' early.
            If Not dataReader Is Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            If Not dbCommand Is Nothing Then dbCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Copies every MODRANGE row of module iCopyFromDbCode to module modCode. All selected columns
    ''' except CODE carry over, including ISMANUFSPEC and the resolution columns, and CALMODULECODE
    ''' is set to modCode.
    ''' </summary>
    Private Sub AddModRangeFromModRange(ByVal iCopyFromDbCode As Integer, _
                                    ByVal modCode As Integer, _
                                    ByVal connection As System.Data.IDbConnection, _
                                    ByVal transaction As System.Data.IDbTransaction)

        Dim sSQLString As New System.Text.StringBuilder

        Dim dbCommand As System.Data.IDbCommand = Nothing
        Dim dataReader As System.Data.IDataReader = Nothing
        Dim isFirstRow As Boolean
        Dim ValueList As Collection
        Dim colClause As System.Text.StringBuilder
        Dim valClause As System.Text.StringBuilder
        Dim i As Integer
        Dim recordData As String

        Try

            With sSQLString
                .Append(" SELECT CODE , RANGENAME , QUANTITYCODE , DIOMCODE , RANGE0 , RANGE100 , RANGEUNITCODE , PTYPECODE , TEMPSCALECODE , STYPECODE , RJMODECODE , RJVALUE ,")
                .Append(" RJUNITCODE , WIRECOUNTCODE , EXTSTYPECODE , EXTWIRECOUNTCODE , MINOPTEMP , MAXOPTEMP , MINREFTEMP , MAXREFTEMP , TEMPCOEFF , TEMPCOEFFRESOLUTION ,")
                .Append(" TEMPUNITCODE , BASEERROR , BASEERRORRESOLUTION , RELATIVEERROR , RELATIVEERRORRESOLUTION , SUPERPOSMETHODCODE , SPECFORMCODE , ISMANUFSPEC , RANGE0RESOLUTION , RANGE100RESOLUTION")
                .Append(" FROM MODRANGE ")
                ' CALMODULECODE is not selected, so it is missing from the column list and is
                ' added once in the INSERT below.
                .Append(" WHERE (CALMODULECODE = " & CStr(iCopyFromDbCode) & ")")
            End With

            dbCommand = New System.Data.OleDb.OleDbCommand(sSQLString.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            dataReader = dbCommand.ExecuteReader(CommandBehavior.SingleResult)

            isFirstRow = True

            ValueList = New Collection
            colClause = New System.Text.StringBuilder
            valClause = New System.Text.StringBuilder

            While dataReader.Read()

                valClause.Length = 0

                For i = 0 To dataReader.FieldCount - 1

                    ' Only the row key is skipped here, so each copy keeps the source's
                    ' ISMANUFSPEC flag rather than a fixed 1.
                    If dataReader.GetName(i) <> "CODE" Then

                        If isFirstRow Then

                            With colClause
                                .Append(dataReader.GetName(i))
                                .Append(",")
                            End With
                        End If

                        If Not IsDBNull(dataReader.GetValue(i)) Then

                            With valClause
                                If TypeOf dataReader.GetValue(i) Is System.String Then
                                    .Append("N'" & DuplicateApostrophe(CStr(dataReader.GetValue(i))) & "'")
                                Else
                                    .Append(sSQLDecimalPoint(CStr(dataReader.GetValue(i))))
                                End If
                                .Append(",")
                            End With

                        Else
                            valClause.Append("NULL,")
                        End If
                    End If
                Next

                isFirstRow = False

                ValueList.Add(valClause.ToString, Nothing, Nothing, Nothing)

            End While


            ' The reader is closed first so the same connection can run the INSERTs.
            dataReader.Close()

            If ValueList.Count > 0 Then
                For Each recordData In ValueList

                    ' Each row's value text already ends in a comma, so appending modCode and a
                    ' closing parenthesis completes the VALUES list.
                    dbCommand = New System.Data.OleDb.OleDbCommand("INSERT INTO MODRANGE (" & colClause.ToString & "CALMODULECODE" & ")" & " VALUES(" & recordData & modCode & ")", CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
                    dbCommand.ExecuteNonQuery()
                    dbCommand.Dispose()
                Next
            End If

        Catch e As OleDb.OleDbException
            Throw

        Finally

            If Not dataReader Is Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            If Not dbCommand Is Nothing Then dbCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Moves every MODRANGE row from one module code to another with a prepared command, binding
    ''' the connection and transaction on each call.
    ''' </summary>
    Private Sub UpdateModuleCodeForModRange(ByVal fromCalModuleCode As Integer, _
            ByVal toCalModuleCode As Integer, _
            ByVal connection As System.Data.IDbConnection, _
            ByVal transaction As System.Data.IDbTransaction)

        ' With equal codes the update would change nothing, so the command is skipped.
        If fromCalModuleCode = toCalModuleCode Then Exit Sub

        With cmdUpdateCalModCodeInModRange
            .Connection = CType(connection, OleDb.OleDbConnection)
            .Transaction = CType(transaction, OleDb.OleDbTransaction)
            .Parameters("FROM_CALMODULECODE").Value = fromCalModuleCode
            .Parameters("TO_CALMODULECODE").Value = toCalModuleCode
            .ExecuteNonQuery()
        End With

    End Sub

    ''' <summary>
    ''' Deletes every MODRANGE row of the given module through a prepared command enlisted in the
    ''' caller's transaction.
    ''' </summary>
    Private Sub DeleteFromModRange(ByVal CalModuleCode As Integer, _
                ByVal connection As IDbConnection, _
                ByVal transaction As IDbTransaction)

        With cmdDeleteFromModRange
            .Connection = CType(connection, OleDb.OleDbConnection)
            .Transaction = CType(transaction, OleDb.OleDbTransaction)
            .Parameters("CALMODULECODE").Value = CalModuleCode
            .ExecuteNonQuery()
        End With

    End Sub

    ''' <summary>
    ''' When the range data has changed, the rows under CalModuleCode are deleted and rebuilt from
    ''' each spec of calModule under lastCalModuleCode. Otherwise the existing rows are only moved
    ''' from CalModuleCode to lastCalModuleCode. The optional lookup data is only passed on to the
    ''' change check.
    ''' </summary>
    Private Sub RefreshModRange(ByVal CalModuleCode As Integer, ByVal lastCalModuleCode As Integer, ByVal calModule As ValtaRa.[Module], ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction, Optional ByVal mulAllMeasUnitData As MeasUnitsList = Nothing, Optional ByVal dsValueCode() As DataSet = Nothing, Optional dsModuleSpecs As DataSet = Nothing)

        If CheckModRangeDataChanged(CalModuleCode, calModule, connection, transaction, mulAllMeasUnitData, dsValueCode, dsModuleSpecs) Then

            DeleteFromModRange(CalModuleCode, connection, transaction)

            ' calModule must actually be a MeasModule, or this cast throws InvalidCastException.
            For Each modSpecs As ModuleSpecs In CType(calModule, MeasModule).Specs


                AddModRangeFromCalibrator(modSpecs, lastCalModuleCode, connection, transaction)

            Next
        Else
            UpdateModuleCodeForModRange(CalModuleCode, lastCalModuleCode, connection, transaction)
        End If

    End Sub

    ''' <summary>
    ''' Returns a new Hashtable on each call that maps Integer keys 0 to 6 to table names. Keys are
    ''' boxed Integers, so lookups need an Integer key to match.
    ''' </summary>
    Private Function gethtTableNames() As Hashtable
        Return New Hashtable() From {
            {0, "SENSORTYPE"},
            {1, "RJMODE"},
            {2, "PRESSTYPE"},
            {3, "DIOMETHOD"},
            {4, "QUANTITY"},
            {5, "SUPERPOSMETHOD"},
            {6, "FORMULA"}
        }
    End Function

#End Region
#Region "Calibrator References from Calibration Modules"



#End Region

End Class
'DbIOCalibrator
