' Resolves calibrators and calibrator modules to integer database codes and back, identifying them
' by manufacturer, by model or commercial name, and by serial number. Most lookups bind the
' caller's connection and transaction to reusable command fields, fill named parameters, and then
' take either a single value or the first reader row. When a manufacturer is given, it is first
' passed through AdaptManufacturer and written back into the caller's ID object, and the query
' variant that also filters by manufacturer name is used. GetAllCalModuleCodeFromCalID loads many
' modules with one query into a DataSet, which GetCalModuleCodeFromCalID can then search in memory
' instead of querying once per module. Every method catches its exceptions and returns
' DBNull.Value, Nothing or an empty string.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Text
Imports CytaTor
Imports AldeNex
Imports ValtaRa
Imports PrivoTia
Imports ValleRo
Imports BxbLang

Partial Public Class DbIOCalibrator
    Inherits System.ComponentModel.Component

#Region " Commands"
    ''' <summary>
    ''' Command fields are kept on the component and reused across calls, so each method rebinds
    ''' connection and transaction and resets or overwrites the parameters before executing.
    ''' </summary>
    Protected WithEvents cmdGetModelFromCommNameUsingManufacturer As OleDbCommand
    ''' <summary>
    ''' Both TalbedexDbCommand fields are bound through TalbedexDbSetDbInfo in
    ''' GetFirstConnectedCalModulFromCalID, not by setting Connection and Transaction directly.
    ''' </summary>
    Private WithEvents cmdGetModuleForCalibID As TalbedexDbCommand
    Private WithEvents cmdGetModuleForCalIDAndManufacturer As TalbedexDbCommand

#End Region


    ''' <summary>
    ''' Used by GetModuleCode when the module has no manufacturer; it takes the serial number twice
    ''' (SERNO and SERNO1) and the model ID as both COMMNAME and MODEL.
    ''' </summary>
    Protected WithEvents cmdGetModuleCode As System.Data.OleDb.OleDbCommand
    Private WithEvents cmdGetCalModuleCodeFromModComname As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModuleCodeFromModId As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' Returns the calibrator module's integer code as Object, or DBNull.Value when the ID is
    ''' Nothing, nothing matches, or any step throws. When dsAllCalModuleCode is given, no query
    ''' runs and only its first table is searched, so it must hold the NAME, SERNO, COMMNAME, MODEL
    ''' and CODE columns that GetAllCalModuleCodeFromCalID selects.
    ''' </summary>
    Public Function GetCalModuleCodeFromCalID(ByVal calModuleID As ModuleID, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction, Optional ByVal dsAllCalModuleCode As DataSet = Nothing) As Object

        'If calModuleID is nothing then return db-null
        If calModuleID Is Nothing Then
            Return System.DBNull.Value
        End If
        ' Any exception, including a failed CInt on a non-numeric code, ends in the Catch and is
        ' reported as DBNull.Value, just like a missing module.
        Try
            If Not dsAllCalModuleCode Is Nothing Then
                'use dataset to find calibrator
                Dim tblAllCalModuleCode As DataTable = dsAllCalModuleCode.Tables(0)
                Dim calModuleCode As String = Nothing
                Dim row As DataRow

                ' The adapted value replaces the Manufacturer property on the caller's object, so
                ' the caller sees it after the call, and later rows are compared against the
                ' adapted name.
                calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)

                ' The scan stops at the first row that matches; if several rows qualify, table
                ' order decides which code is returned.
                For Each row In tblAllCalModuleCode.Rows
                    ' A row's NAME only has to match when a non-blank manufacturer is given; a
                    ' Nothing, empty or all-space manufacturer lets rows from any manufacturer
                    ' through to the serial and model test.
                    If (calModuleID.Manufacturer IsNot Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 _
                        AndAlso row("NAME").ToString() = calModuleID.Manufacturer) _
                        Or calModuleID.Manufacturer Is Nothing Or (calModuleID.Manufacturer IsNot Nothing _
                        AndAlso calModuleID.Manufacturer.Trim.Length = 0) Then

                        ' The caller's ModelID may be either the commercial name or the model, so
                        ' both columns are tried. For example, ModelID "X1" with serial "42"
                        ' matches a row whose SERNO is "42" and whose COMMNAME or MODEL is "X1".
                        If row("SERNO").ToString() = calModuleID.SerialNumber _
                            AndAlso (row("COMMNAME").ToString() = calModuleID.ModelID Or row("MODEL").ToString() = calModuleID.ModelID) Then
                            calModuleCode = row("CODE").ToString()
                            Exit For
                        End If
                    End If
                Next

                'if calModuleCode is nothing then return db-null
                If calModuleCode Is Nothing Then
                    Return DBNull.Value
                Else
                    ' CODE was read as a string from the row and is converted back to Integer
                    ' here, so both the dataset path and the query path return the same type.
                    Return CInt(calModuleCode)
                End If
            Else
                ' Query path, in two stages: first look the serial number up by commercial name,
                ' and only if that yields nothing, look it up again by model.
                Dim oCalCode As Object = Nothing
                If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                    calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
                    ' The manufacturer variant adds a NAME filter to the commercial-name query;
                    ' the parameters are cleared first because the command object keeps them
                    ' between calls.
                    ClearParameters(cmdGetCalModuleCodeFromModComnameUsingManufacturer.Parameters)
                    cmdGetCalModuleCodeFromModComnameUsingManufacturer.Connection = connection
                    cmdGetCalModuleCodeFromModComnameUsingManufacturer.Transaction = transaction
                    cmdGetCalModuleCodeFromModComnameUsingManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                    cmdGetCalModuleCodeFromModComnameUsingManufacturer.Parameters("COMMNAME").Value = calModuleID.ModelID
                    cmdGetCalModuleCodeFromModComnameUsingManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                    oCalCode = cmdGetCalModuleCodeFromModComnameUsingManufacturer.ExecuteScalar
                Else
                    ClearParameters(cmdGetCalModuleCodeFromModComname.Parameters)
                    cmdGetCalModuleCodeFromModComname.Connection = connection
                    cmdGetCalModuleCodeFromModComname.Transaction = transaction
                    cmdGetCalModuleCodeFromModComname.Parameters("COMMNAME").Value = calModuleID.ModelID
                    cmdGetCalModuleCodeFromModComname.Parameters("SERNO").Value = calModuleID.SerialNumber
                    oCalCode = cmdGetCalModuleCodeFromModComname.ExecuteScalar
                End If

                ' ExecuteScalar gives Nothing when no row is returned and DBNull.Value when the
                ' first column is null; both count as "not found by commercial name" and trigger
                ' the model lookup.
                If oCalCode Is Nothing Or oCalCode Is System.DBNull.Value Then
                    If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                        ' The manufacturer is passed through AdaptManufacturer once more before
                        ' the fallback query, which uses the same manufacturer or no-manufacturer
                        ' split as the first stage.
                        calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
                        ClearParameters(cmdGetCalModuleCodeFromModIdAndManufacturer.Parameters)
                        cmdGetCalModuleCodeFromModIdAndManufacturer.Connection = connection
                        cmdGetCalModuleCodeFromModIdAndManufacturer.Transaction = transaction
                        cmdGetCalModuleCodeFromModIdAndManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                        cmdGetCalModuleCodeFromModIdAndManufacturer.Parameters("MODEL").Value = calModuleID.ModelID
                        cmdGetCalModuleCodeFromModIdAndManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                        oCalCode = cmdGetCalModuleCodeFromModIdAndManufacturer.ExecuteScalar()
                    Else
                        ClearParameters(cmdGetCalModuleCodeFromModId.Parameters)
                        cmdGetCalModuleCodeFromModId.Connection = connection
                        cmdGetCalModuleCodeFromModId.Transaction = transaction
                        cmdGetCalModuleCodeFromModId.Parameters("MODEL").Value = calModuleID.ModelID
                        cmdGetCalModuleCodeFromModId.Parameters("SERNO").Value = calModuleID.SerialNumber
                        oCalCode = cmdGetCalModuleCodeFromModId.ExecuteScalar()
                    End If

                    ' If the model lookup also finds nothing, the result is DBNull.Value, the same
                    ' value the dataset path returns for no match.
                    If oCalCode Is Nothing Or oCalCode Is System.DBNull.Value Then
                        'Return db-null
                        Return System.DBNull.Value
                    Else
                        Return CInt(oCalCode)
                    End If
                Else
                    Return CInt(oCalCode)
                End If
            End If


        Catch
            Return DBNull.Value
        End Try

    End Function

    ''' <summary>
    ''' Builds and runs one SELECT covering every ModuleID in aModules and returns the filled
    ''' DataSet, meant to be passed as dsAllCalModuleCode to GetCalModuleCodeFromCalID. On any
    ''' failure it returns DBNull.Value instead, so callers must check the type before using the
    ''' result.
    ''' </summary>
    Public Function GetAllCalModuleCodeFromCalID(ByVal user As ValleRo.RenleRo.User, ByVal aModules As ArrayList, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Object
        Try
            Dim cmd As New StringBuilder
            Dim calModuleID As ModuleID
            Dim i As Integer = 0

            With cmd
                ' The selected columns are exactly the ones the in-memory search in
                ' GetCalModuleCodeFromCalID reads: CODE, MODEL, COMMNAME, SERNO and NAME.
                .Append("SELECT CALMODULE.CODE, MODULEMODEL.EXTERNALMODULE, MODULEMODEL.MODEL, MODULEMODEL.COMMNAME, " _
                        & "CALMODULE.SERNO, MANUFACTUR.NAME FROM MODULEMODEL ")
                .Append("INNER JOIN CALMODULE ON MODULEMODEL.CODE = CALMODULE.MODMODELCODE ")
                .Append("INNER JOIN MANUFACTUR ON MANUFACTUR.CODE = MODULEMODEL.MANUFCODE ")
                ' The user-specific joins go in between the fixed joins and the WHERE clause, so
                ' the SQL text stays valid.
                CreateAccessJoin(cmd, user)
                CreateCalibratorAccessibilityJoin(cmd, user, ConstTPCalModule)
                ' Only rows flagged as newest, not removed and active are ever loaded, whatever
                ' modules are asked for.
                .Append("WHERE (CALMODULE.ISNEWEST <> 0) AND (CALMODULE.REMOVED = 0) AND (CALMODULE.ISACTIVE = 1)")
                ' With an empty list no module filter is added, and the query returns every newest
                ' active module the joins let through.
                If aModules.Count > 0 Then .Append("AND ( ")
                ' Each module adds one AND-chain, and chains are separated by OR; since AND binds
                ' tighter than OR in SQL, two modules give "(A AND B AND C OR D AND E)", where
                ' each chain selects one module.
                For Each calModuleID In aModules
                    If i > 0 Then .Append("OR ")

                    ' As in the single lookup, a blank manufacturer adds no NAME condition, so
                    ' that module matches across manufacturers.
                    If Not (calModuleID.Manufacturer Is Nothing OrElse calModuleID.Manufacturer.Trim.Length = 0) Then
                        calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
                        ' Values are inlined as N'...' Unicode literals after going through
                        ' ValleRo.Helpers.DuplicateApostrophe, because the statement is sent as
                        ' text rather than through named parameters.
                        .Append("MANUFACTUR.NAME =  N'" & ValleRo.Helpers.DuplicateApostrophe(calModuleID.Manufacturer) & "' AND ")
                    End If

                    ' ModelID is tested against both MODEL and COMMNAME, mirroring the in-memory
                    ' match that accepts either column.
                    .Append("(MODULEMODEL.MODEL =  N'" & ValleRo.Helpers.DuplicateApostrophe(calModuleID.ModelID) & "' OR ")
                    .Append("MODULEMODEL.COMMNAME =  N'" & ValleRo.Helpers.DuplicateApostrophe(calModuleID.ModelID) & "') AND ")
                    .Append("CALMODULE.SERNO =  N'" & ValleRo.Helpers.DuplicateApostrophe(calModuleID.SerialNumber) & "' ")
                    i += 1
                Next
                If aModules.Count > 0 Then .Append(") ")
            End With

            Dim dsAllCalModuleCode As New DataSet
            ' The connection and transaction are cast to their OleDb types, so another provider
            ' raises an exception here, and the method returns DBNull.Value.
            Dim oDA As New OleDbDataAdapter(cmd.ToString, CType(connection, OleDbConnection))
            oDA.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
            ' AddAccessParameter receives the same user as CreateAccessJoin and is called before
            ' Fill, because the SELECT only executes inside Fill.
            AddAccessParameter(oDA.SelectCommand, user)
            oDA.Fill(dsAllCalModuleCode)
            oDA.Dispose()

            Return dsAllCalModuleCode
        Catch e As Exception
            Return System.DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' Returns the model name for a module identified by commercial name and serial number. It
    ''' returns "" when the ID is Nothing, when no row or a null value comes back, or when anything
    ''' throws, so an empty string can't tell these cases apart.
    ''' </summary>
    Public Function GetCalModuleModelFromCalID(ByVal calModuleID As ModuleID, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String
        If calModuleID Is Nothing Then
            Return ""
        End If

        Try
            Dim oModel As Object = Nothing
            ' A non-blank manufacturer selects the query that also filters by NAME, after the name
            ' has been adapted and written back into the caller's ID.
            If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
                ClearParameters(cmdGetModelFromCommNameUsingManufacturer.Parameters)
                cmdGetModelFromCommNameUsingManufacturer.Connection = connection
                cmdGetModelFromCommNameUsingManufacturer.Transaction = transaction
                cmdGetModelFromCommNameUsingManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                cmdGetModelFromCommNameUsingManufacturer.Parameters("COMMNAME").Value = calModuleID.ModelID
                cmdGetModelFromCommNameUsingManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                oModel = cmdGetModelFromCommNameUsingManufacturer.ExecuteScalar
            Else
                ClearParameters(cmdGetModelFromCommName.Parameters)
                cmdGetModelFromCommName.Connection = connection
                cmdGetModelFromCommName.Transaction = transaction
                cmdGetModelFromCommName.Parameters("COMMNAME").Value = calModuleID.ModelID
                cmdGetModelFromCommName.Parameters("SERNO").Value = calModuleID.SerialNumber
                oModel = cmdGetModelFromCommName.ExecuteScalar
            End If

            ' ExecuteScalar may return Nothing for no row or DBNull.Value for a null column, and
            ' both fall through to the empty string.
            If Not oModel Is Nothing AndAlso oModel IsNot DBNull.Value Then
                Return CType(oModel, String)
            End If

            Return ""

        Catch
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Looks up the first module connected to the given calibrator and returns a new ModuleID built
    ''' from it, or Nothing when the calibrator ID is Nothing, no row exists, or an exception
    ''' occurs.
    ''' </summary>
    Public Function GetFirstConnectedCalModulFromCalID(ByVal CalID As CalibratorID, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As ModuleID
        If CalID Is Nothing Then Return Nothing

        Dim oReader As IDataReader = Nothing

        Try

            If Not CalID.Manufacturer Is Nothing AndAlso CalID.Manufacturer.Trim.Length > 0 Then
                CalID.Manufacturer = AdaptManufacturer(CalID.Manufacturer, connection, transaction)
                ' Connection and transaction are handed to the command through
                ' TalbedexDbSetDbInfo; the parameters are then overwritten by name, without a
                ' ClearParameters call.
                cmdGetModuleForCalIDAndManufacturer.TalbedexDbSetDbInfo(connection, transaction)
                cmdGetModuleForCalIDAndManufacturer.Parameters("MODEL").Value = CalID.ModelID
                cmdGetModuleForCalIDAndManufacturer.Parameters("SERNO").Value = CalID.SerialNumber
                cmdGetModuleForCalIDAndManufacturer.Parameters("NAME").Value = CalID.Manufacturer
                oReader = cmdGetModuleForCalIDAndManufacturer.ExecuteReader()
            Else
                cmdGetModuleForCalibID.TalbedexDbSetDbInfo(connection, transaction)
                cmdGetModuleForCalibID.Parameters("MODEL").Value = CalID.ModelID
                cmdGetModuleForCalibID.Parameters("SERNO").Value = CalID.SerialNumber
                oReader = cmdGetModuleForCalibID.ExecuteReader()
            End If

            ' Only the first row is read; any further connected modules are ignored.
            If Not oReader Is Nothing AndAlso oReader.Read Then
                Dim oModuleID As New ModuleID
                ' The reader values are Object, and are assigned straight to the ID properties
                ' through the implicit conversions that Option Strict Off allows.
                oModuleID.ModelID = oReader("MODMODEL")
                oModuleID.SerialNumber = oReader("MODSERNO")
                oModuleID.Manufacturer = oReader("MODMANUF")

                ' The reader is closed before returning because the returned ModuleID holds only
                ' copies of the three values.
                If Not oReader.IsClosed Then oReader.Close()

                Return oModuleID

            Else
                If Not oReader.IsClosed Then oReader.Close()

                Return Nothing
            End If


        Catch
            ' The Catch closes a reader left open by a failure partway through reading, so the
            ' connection isn't left with an open reader.
            If oReader IsNot Nothing AndAlso Not oReader.IsClosed Then oReader.Close()
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns the integer code of the calibrator that a module belongs to, trying the module's
    ''' commercial name first and its model second, or DBNull.Value when the ID is Nothing, nothing
    ''' is found, or anything throws.
    ''' </summary>
    Public Function GetCalibratorCodeFromModID(ByVal calModuleID As ModuleID, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Object

        'If calModuleID is nothing then return db-null
        If calModuleID Is Nothing Then
            Return System.DBNull.Value
        End If

        Try
            ' Here the manufacturer is adapted once, up front, and the adapted value serves both
            ' lookup stages.
            If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
            End If

            Dim oCalCode As Object = Nothing
            If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                ' The manufacturer variant is bound through TalbedexDbSetDbInfo, while the other
                ' three commands in this method are cleared and bound by setting Connection and
                ' Transaction.
                cmdGetCalibratorCodeFromModComnameUsingManufacturer.TalbedexDbSetDbInfo(connection, transaction)
                cmdGetCalibratorCodeFromModComnameUsingManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                cmdGetCalibratorCodeFromModComnameUsingManufacturer.Parameters("COMMNAME").Value = calModuleID.ModelID
                cmdGetCalibratorCodeFromModComnameUsingManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                oCalCode = cmdGetCalibratorCodeFromModComnameUsingManufacturer.ExecuteScalar
            Else
                ClearParameters(cmdGetCalibratorCodeFromModComname.Parameters)
                cmdGetCalibratorCodeFromModComname.Connection = connection
                cmdGetCalibratorCodeFromModComname.Transaction = transaction
                cmdGetCalibratorCodeFromModComname.Parameters("COMMNAME").Value = calModuleID.ModelID
                cmdGetCalibratorCodeFromModComname.Parameters("SERNO").Value = calModuleID.SerialNumber
                oCalCode = cmdGetCalibratorCodeFromModComname.ExecuteScalar
            End If

            ' Nothing (no row) or DBNull.Value (null column) from the commercial-name query falls
            ' back to the lookup by model, with the same manufacturer split.
            If oCalCode Is Nothing Or oCalCode Is System.DBNull.Value Then
                If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                    ClearParameters(cmdGetCalibratorCodeFromModIdAndManufacturer.Parameters)
                    cmdGetCalibratorCodeFromModIdAndManufacturer.Connection = connection
                    cmdGetCalibratorCodeFromModIdAndManufacturer.Transaction = transaction
                    cmdGetCalibratorCodeFromModIdAndManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                    cmdGetCalibratorCodeFromModIdAndManufacturer.Parameters("MODEL").Value = calModuleID.ModelID
                    cmdGetCalibratorCodeFromModIdAndManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                    oCalCode = cmdGetCalibratorCodeFromModIdAndManufacturer.ExecuteScalar()
                Else
                    ClearParameters(cmdGetCalibratorCodeFromModId.Parameters)
                    cmdGetCalibratorCodeFromModId.Connection = connection
                    cmdGetCalibratorCodeFromModId.Transaction = transaction
                    cmdGetCalibratorCodeFromModId.Parameters("MODEL").Value = calModuleID.ModelID
                    cmdGetCalibratorCodeFromModId.Parameters("SERNO").Value = calModuleID.SerialNumber
                    oCalCode = cmdGetCalibratorCodeFromModId.ExecuteScalar()
                End If

                If oCalCode Is Nothing Or oCalCode Is System.DBNull.Value Then
                    'Return db-null
                    Return DBNull.Value
                Else
                    Return CInt(oCalCode)
                End If
            Else
                If oCalCode Is System.DBNull.Value Then
                    Return DBNull.Value
                Else
                    Return CInt(oCalCode)
                End If
            End If

        Catch
            Return DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' Reads the manufacturer, model and serial number of the calibrator with the given code and
    ''' returns them as a new CalibratorID, or Nothing when the code is unknown or the query fails.
    ''' </summary>
    Public Function GetCalibratorIDByCalCode(ByVal calCode As Integer, _
                                            ByVal connection As IDbConnection, Optional ByVal transaction As IDbTransaction = Nothing) As CalibratorID

        Dim oReader As IDataReader = Nothing
        Try
            ClearParameters(cmdGetCalIDByCode.Parameters)
            cmdGetCalIDByCode.Connection = CType(connection, OleDbConnection)
            ' The transaction is assigned only when one is passed; without one, the command runs
            ' with whatever Transaction it already holds.
            If Not transaction Is Nothing Then
                cmdGetCalIDByCode.Transaction = CType(transaction, OleDbTransaction)
            End If
            cmdGetCalIDByCode.Parameters("CODE").Value = calCode
            ' SingleResult asks the provider for one result set, and only its first row is read.
            oReader = cmdGetCalIDByCode.ExecuteReader(CommandBehavior.SingleResult)
            If oReader.Read Then
                ' The stored manufacturer name goes through AdaptManufacturer before the ID is
                ' built, so IDs returned here carry the same form of name that the lookups write
                ' into caller IDs.
                Dim oCaliID As New CalibratorID(AdaptManufacturer(ReadDb.GetString(oReader, "MANUFACTURER"), connection, transaction), _
                                                ReadDb.GetString(oReader, "MODEL"), ReadDb.GetString(oReader, "SERNO"))
                oReader.Close()
                Return oCaliID
            Else
                oReader.Close()
                Return Nothing
            End If
        Catch
            If oReader IsNot Nothing AndAlso Not oReader.IsClosed Then oReader.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetCalibratorIDByCalCode, but for a module code: it reads the MANUFACTURER,
    ''' MODEL and SERNO columns of cmdGetModIDByCode and returns a new ModuleID, or Nothing.
    ''' </summary>
    Public Function GetModuleIDByModCode(ByVal modCode As Integer, _
                                            ByVal connection As IDbConnection, Optional ByVal transaction As IDbTransaction = Nothing) As ModuleID

        Dim oReader As IDataReader = Nothing
        Try
            ClearParameters(cmdGetModIDByCode.Parameters)
            cmdGetModIDByCode.Connection = CType(connection, OleDbConnection)
            If Not transaction Is Nothing Then
                cmdGetModIDByCode.Transaction = CType(transaction, OleDbTransaction)
            End If
            cmdGetModIDByCode.Parameters("CODE").Value = modCode
            oReader = cmdGetModIDByCode.ExecuteReader(CommandBehavior.SingleResult)
            If oReader.Read Then
                Dim oModID As New ModuleID(AdaptManufacturer(ReadDb.GetString(oReader, "MANUFACTURER"), connection, transaction), _
                                                ReadDb.GetString(oReader, "MODEL"), ReadDb.GetString(oReader, "SERNO"))
                oReader.Close()
                Return oModID
            Else
                oReader.Close()
                Return Nothing
            End If
        Catch
            If oReader IsNot Nothing AndAlso Not oReader.IsClosed Then oReader.Close()
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Finds a module's code either in a preloaded DataSet or with one query that matches the
    ''' serial number by commercial name or by model. The dataset path returns the code as the
    ''' String from the row, while the query path returns an Integer; both return DBNull.Value when
    ''' nothing matches.
    ''' </summary>
    Private Function GetModuleCode(ByVal calModuleID As ModuleID, _
                                   ByVal connection As IDbConnection, _
                                   ByVal transaction As IDbTransaction, _
                                   Optional ByVal dsAllCalModuleCode As DataSet = Nothing) As Object

        'If calModuleID is nothing then return db-null
        If calModuleID Is Nothing Then
            Return System.DBNull.Value
        End If

        Try
            If Not dsAllCalModuleCode Is Nothing Then
                'use dataset to find calibrator
                Dim tblAllCalModuleCode As DataTable = dsAllCalModuleCode.Tables(0)
                Dim calModuleCode As String = Nothing
                Dim row As DataRow

                ' The adapted manufacturer is written back into the caller's ID before the rows
                ' are scanned.
                calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)

                ' The rows must carry NAME, SERNO, ISNEWEST, COMMNAME, MODEL and CALMODULECODE
                ' columns, and only rows whose ISNEWEST text is not "0" can match; the first
                ' qualifying row wins.
                For Each row In tblAllCalModuleCode.Rows
                    If ((calModuleID.Manufacturer IsNot Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 _
                        AndAlso row("NAME").ToString() = calModuleID.Manufacturer) _
                        Or calModuleID.Manufacturer Is Nothing Or (calModuleID.Manufacturer IsNot Nothing _
                        AndAlso calModuleID.Manufacturer.Trim.Length = 0)) _
                        AndAlso (row("SERNO").ToString() = calModuleID.SerialNumber _
                            AndAlso row("ISNEWEST").ToString() <> "0" _
                            AndAlso row("COMMNAME").ToString() = calModuleID.ModelID) _
                            Or (row("SERNO").ToString() = calModuleID.SerialNumber _
                            AndAlso row("ISNEWEST").ToString() <> "0" _
                            AndAlso row("MODEL").ToString() = calModuleID.ModelID) Then
                        calModuleCode = row("CALMODULECODE").ToString()
                        Exit For
                    End If
                Next

                'if calModuleCode is nothing then return db-null
                If calModuleCode Is Nothing Then
                    Return DBNull.Value
                Else
                    Return calModuleCode
                End If
            Else
                Dim oCalCode As Object = Nothing
                ' With a manufacturer, the query also filters by NAME; without one, the same
                ' two-branch query runs without the NAME filter.
                If Not calModuleID.Manufacturer Is Nothing AndAlso calModuleID.Manufacturer.Trim.Length > 0 Then
                    calModuleID.Manufacturer = AdaptManufacturer(calModuleID.Manufacturer, connection, transaction)
                    ClearParameters(cmdGetModuleCodeUsingManufacturer.Parameters)
                    cmdGetModuleCodeUsingManufacturer.Connection = connection
                    cmdGetModuleCodeUsingManufacturer.Transaction = transaction
                    cmdGetModuleCodeUsingManufacturer.Parameters("COMMNAME").Value = calModuleID.ModelID
                    cmdGetModuleCodeUsingManufacturer.Parameters("SERNO").Value = calModuleID.SerialNumber
                    cmdGetModuleCodeUsingManufacturer.Parameters("NAME").Value = calModuleID.Manufacturer
                    ' The serial number goes in twice and ModelID fills both COMMNAME and MODEL,
                    ' so a single statement can match either by commercial name or by model.
                    cmdGetModuleCodeUsingManufacturer.Parameters("SERNO1").Value = calModuleID.SerialNumber
                    cmdGetModuleCodeUsingManufacturer.Parameters("MODEL").Value = calModuleID.ModelID
                    oCalCode = cmdGetModuleCodeUsingManufacturer.ExecuteScalar
                Else
                    ClearParameters(cmdGetModuleCode.Parameters)
                    cmdGetModuleCode.Connection = connection
                    cmdGetModuleCode.Transaction = transaction
                    cmdGetModuleCode.Parameters("COMMNAME").Value = calModuleID.ModelID
                    cmdGetModuleCode.Parameters("SERNO").Value = calModuleID.SerialNumber
                    cmdGetModuleCode.Parameters("SERNO1").Value = calModuleID.SerialNumber
                    cmdGetModuleCode.Parameters("MODEL").Value = calModuleID.ModelID
                    oCalCode = cmdGetModuleCode.ExecuteScalar
                End If

                ' Only Nothing is checked here; a DBNull.Value result makes CInt throw, and the
                ' Catch turns that into DBNull.Value as well.
                If oCalCode Is Nothing Then
                    'Return db-null
                    Return DBNull.Value
                Else
                    Return CInt(oCalCode)
                End If
            End If


        Catch
            Return DBNull.Value
        End Try
    End Function
End Class
