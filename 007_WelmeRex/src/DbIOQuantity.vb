' Reads and writes measurement-unit rows in the MEASUNIT table over OLE DB, turns them into
' MeasUnit objects, and attaches them to sensors and reference junctions. A row's CODE identifies
' one stored version, while SYSTEMCODE stays the same across versions of a unit. Read queries keep
' only rows with ISNEWEST = 1 and REMOVED = 0, except the lookup by CODE. The commands built in
' InitializeComponent are reused by every method, which first rebinds them to the caller's open
' connection and optional transaction. Writes are followed by a lookup on symbol and quantity to
' learn the CODE of the row just written.
Option Explicit On

Imports System.Data.OleDb
Imports System.Text

Imports AldeNex
Imports ValtaRa

Public Class DbIOQuantity
    Inherits System.ComponentModel.Component

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Keeps the given connection string so that the one-argument GetMeasUnitData overload can open
    ''' its own connection; the other methods still take a connection from the caller.
    ''' </summary>
    Public Sub New(ByVal separateConnectionString As String)
        MyClass.New()
        Me.separateConnectionString = separateConnectionString
    End Sub

    ''' <summary>
    ''' Runs the parameterless constructor first so the commands exist before the component joins
    ''' the container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Every other constructor chains here, so the commands and their SQL are always built before
    ''' any method can use them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only released on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' These commands keep their SQL and parameter lists for the life of the component. Each call
    ''' rebinds Connection and Transaction, so the last caller's binding stays on the command after
    ''' it returns.
    ''' </summary>
    Protected WithEvents cmdSelectUnitList As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdQueryMeasUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdQueryAllMeasUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCodeForUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInserUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateRefUnitCodeAndSystemCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateUserDefinedUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCodeForQuantityUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdQueryMeasUnitByDbCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetQuantityForUnit As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetCodeForQuantity As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSystemUnitList As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdSelectUnitList = New System.Data.OleDb.OleDbCommand
        Me.cmdQueryMeasUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdQueryAllMeasUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCodeForUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdInserUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateRefUnitCodeAndSystemCode = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateUserDefinedUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdGetSystemUnitList = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCodeForQuantityUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdQueryMeasUnitByDbCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetQuantityForUnit = New System.Data.OleDb.OleDbCommand
        Me.cmdGetCodeForQuantity = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI.1;Data Source=dbhost.example\SQLEXPRESS;User ID=sa;Initial Catalog=ELVILIX_D" & _
        "emo_Database"
        '
        'cmdSelectUnitList
        '
        Me.cmdSelectUnitList.CommandText = "SELECT QUANTITYCODE, SYSTEMCODE AS MUCODE, REFERUNITCODE, UNITNAME, CONSTANT, FAC" & _
        "TOR FROM MEASUNIT WHERE (ISNEWEST = 1) AND (REMOVED = 0) AND (QUANTITYCODE = ?) " & _
        "ORDER BY SYSTEMCODE DESC"
        Me.cmdSelectUnitList.Connection = Me.OleDbConnection1
        Me.cmdSelectUnitList.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.Integer, 4, "QUANTITYCODE")})
        '
        'cmdQueryMeasUnit
        '
        Me.cmdQueryMeasUnit.CommandText = "SELECT REFERUNITCODE, CONSTANT, FACTOR, UNITNAME, QUANTITYCODE, SYSTEMCODE FROM M" & _
        "EASUNIT WHERE (ISNEWEST = 1) AND (REMOVED = 0) AND (SYSTEMCODE = ?)"
        Me.cmdQueryMeasUnit.Connection = Me.OleDbConnection1
        Me.cmdQueryMeasUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SYSTEMCODE", System.Data.OleDb.OleDbType.Integer, 4, "SYSTEMCODE")})
        '
        'cmdQueryAllMeasUnit
        '
        Me.cmdQueryAllMeasUnit.CommandText = "SELECT REFERUNITCODE, CONSTANT, FACTOR, UNITNAME, QUANTITYCODE, SYSTEMCODE AS MUC" & _
        "ODE FROM MEASUNIT WHERE (ISNEWEST = 1) AND (REMOVED = 0)"
        Me.cmdQueryAllMeasUnit.Connection = Me.OleDbConnection1
        '
        'cmdGetCodeForUnit
        '
        Me.cmdGetCodeForUnit.CommandText = "SELECT CODE FROM MEASUNIT WHERE (SIUNIT = ?) AND (ISNEWEST = 1)"
        Me.cmdGetCodeForUnit.Connection = Me.OleDbConnection1
        Me.cmdGetCodeForUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SIUNIT", System.Data.OleDb.OleDbType.VarWChar, 16, "SIUNIT")})
        '
        'cmdInserUnit
        '
        Me.cmdInserUnit.CommandText = "INSERT INTO MEASUNIT (QUANTITYCODE, SIUNIT, UNITNAME, FACTOR, CONSTANT, REFERUNIT" & _
        "CODE, SYSTEMCODE, REMOVED, ISNEWEST) VALUES (?, ?, ?, ?, ?, ?, ?, 0, 1)"
        Me.cmdInserUnit.Connection = Me.OleDbConnection1
        Me.cmdInserUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.Integer, 4, "QUANTITYCODE"), New System.Data.OleDb.OleDbParameter("SIUNIT", System.Data.OleDb.OleDbType.VarWChar, 16, "SIUNIT"), New System.Data.OleDb.OleDbParameter("UNITNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "UNITNAME"), New System.Data.OleDb.OleDbParameter("FACTOR", System.Data.OleDb.OleDbType.Double, 8, "FACTOR"), New System.Data.OleDb.OleDbParameter("CONSTANT", System.Data.OleDb.OleDbType.Double, 8, "CONSTANT"), New System.Data.OleDb.OleDbParameter("REFERUNITCODE", System.Data.OleDb.OleDbType.Integer, 4, "REFERUNITCODE"), New System.Data.OleDb.OleDbParameter("SYSTEMCODE", System.Data.OleDb.OleDbType.Integer, 4, "SYSTEMCODE")})
        '
        'cmdUpdateRefUnitCodeAndSystemCode
        '
        Me.cmdUpdateRefUnitCodeAndSystemCode.CommandText = "UPDATE MEASUNIT SET SYSTEMCODE = ?, REFERUNITCODE = ? WHERE (CODE = ?)"
        Me.cmdUpdateRefUnitCodeAndSystemCode.Connection = Me.OleDbConnection1
        Me.cmdUpdateRefUnitCodeAndSystemCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SYSTEMCODE", System.Data.OleDb.OleDbType.Integer, 4, "SYSTEMCODE"), New System.Data.OleDb.OleDbParameter("REFERUNITCODE", System.Data.OleDb.OleDbType.Integer, 4, "REFERUNITCODE"), New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetSystemUnitList
        '
        Me.cmdGetSystemUnitList.CommandText = "SELECT CODE, QUANTITYCODE, SIUNIT, UNITNAME FROM MEASUNIT WHERE (ISNEWEST = 1) A" & _
        "ND (REMOVED = 0) AND (CODE <= 0)"
        Me.cmdGetSystemUnitList.Connection = Me.OleDbConnection1
        '
        'cmdGetCodeForQuantityUnit
        '
        Me.cmdGetCodeForQuantityUnit.CommandText = "SELECT CODE FROM MEASUNIT WHERE (SIUNIT = ?) AND (ISNEWEST = 1) AND (QUANTITYCODE" & _
        " = ?)"
        Me.cmdGetCodeForQuantityUnit.Connection = Me.OleDbConnection1
        Me.cmdGetCodeForQuantityUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SIUNIT", System.Data.OleDb.OleDbType.VarWChar, 16, "SIUNIT"), New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.Integer, 4, "QUANTITYCODE")})
        '
        'cmdQueryMeasUnitByDbCode
        '
        Me.cmdQueryMeasUnitByDbCode.CommandText = "SELECT REFERUNITCODE, CONSTANT, FACTOR, UNITNAME, QUANTITYCODE, SYSTEMCODE FROM M" & _
        "EASUNIT WHERE (CODE = ?)"
        Me.cmdQueryMeasUnitByDbCode.Connection = Me.OleDbConnection1
        Me.cmdQueryMeasUnitByDbCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")})
        '
        'cmdGetQuantityForUnit
        '
        Me.cmdGetQuantityForUnit.CommandText = "SELECT QUANTITYCODE FROM MEASUNIT WHERE (SIUNIT = ?) AND (ISNEWEST = 1)"
        Me.cmdGetQuantityForUnit.Connection = Me.OleDbConnection1
        Me.cmdGetQuantityForUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("SIUNIT", System.Data.OleDb.OleDbType.VarWChar, 16, "SIUNIT")})
        '
        'cmdGetCodeForQuantity
        '
        Me.cmdGetCodeForQuantity.CommandText = "SELECT CODE FROM QUANTITY WHERE (VALUE = ?)"
        Me.cmdGetCodeForQuantity.Connection = Me.OleDbConnection1
        Me.cmdGetCodeForQuantity.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("VALUE", System.Data.OleDb.OleDbType.VarWChar, 64, "VALUE")})
        '
        'cmdUpdateUserDefinedUnit
        '
        Me.cmdUpdateUserDefinedUnit.CommandText = "UPDATE MEASUNIT SET FACTOR = ?, REFERUNITCODE = ? WHERE (CODE = ?)"
        Me.cmdUpdateUserDefinedUnit.Connection = Me.OleDbConnection1
        Me.cmdUpdateUserDefinedUnit.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("FACTOR", System.Data.OleDb.OleDbType.Double, 8, "FACTOR"), New System.Data.OleDb.OleDbParameter("REFERUNITCODE", System.Data.OleDb.OleDbType.Integer, 4, "REFERUNITCODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})

    End Sub

#End Region

#Region " read from database "

    ''' <summary>
    ''' Returns the newest, non-removed units of one quantity, ordered by SYSTEMCODE from highest to
    ''' lowest. The query aliases SYSTEMCODE as MUCODE, which is the column GetUnit reads.
    ''' </summary>
    Public Function GetUnitList(ByVal quantity As Constants.Quantities, ByVal connection As IDbConnection) As MeasUnitsList
        Dim unitList As New MeasUnitsList
        Dim reader As IDataReader

        ' Parameters are set by name after clearing, so a value left over from an earlier call is
        ' not reused.
        Helpers.ClearParameters(cmdSelectUnitList.Parameters)
        cmdSelectUnitList.Connection = CType(connection, OleDb.OleDbConnection)
        ' The Quantities enum value is stored as its integer, which is matched against
        ' QUANTITYCODE.
        CType(cmdSelectUnitList.Parameters("QUANTITYCODE"), IDataParameter).Value = CType(quantity, Integer)

        reader = cmdSelectUnitList.ExecuteReader(CommandBehavior.SingleResult)

        While reader.Read
            ' A row that fails conversion is skipped, so the list can be shorter than the result
            ' set without any error being reported.
            Try
                unitList.Add(GetUnit(reader))
            Catch
            End Try
        End While
        reader.Close()
        Return unitList
    End Function

    ''' <summary>
    ''' Returns every current unit of every quantity. Like GetUnitList, it relies on the MUCODE
    ''' alias so that each row can go through GetUnit.
    ''' </summary>
    Public Function GetAllUnitList(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnitsList
        Dim unitList As New MeasUnitsList

        cmdQueryAllMeasUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdQueryAllMeasUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        Dim Reader As IDataReader = cmdQueryAllMeasUnit.ExecuteReader(CommandBehavior.SingleResult)

        While Reader.Read
            Try
                unitList.Add(GetUnit(Reader))
            Catch
            End Try
        End While
        Reader.Close()
        Return unitList

    End Function

    ''' <summary>
    ''' Lists the rows whose CODE is zero or negative. CODE is passed as both the unit code and the
    ''' reference code, so each of these units refers to itself, and factor and constant are set to
    ''' 0. SIUNIT is passed where the other readers pass UNITNAME.
    ''' </summary>
    Public Function GetSystemUnitList(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnitsList
        Dim unitList As New MeasUnitsList

        cmdGetSystemUnitList.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetSystemUnitList.Transaction = CType(transaction, OleDb.OleDbTransaction)

        Dim Reader As IDataReader = cmdGetSystemUnitList.ExecuteReader(CommandBehavior.SingleResult)

        While Reader.Read
            unitList.Add(New MeasUnit(ReadDb.GetInt32(Reader, "QUANTITYCODE"), _
                                       ReadDb.GetInt32(Reader, "CODE"), _
                                       ReadDb.GetString(Reader, "SIUNIT"), _
                                       0, _
                                       0, _
                                       ReadDb.GetInt32(Reader, "CODE")))

        End While
        Reader.Close()
        Return unitList

    End Function

    ''' <summary>
    ''' Opens a connection of its own from the string given to the constructor and always closes it,
    ''' even when the lookup throws.
    ''' </summary>
    Public Function GetMeasUnitData(ByVal unitcode As Integer) As MeasUnit
        Dim connection As New OleDb.OleDbConnection(separateConnectionString)

        connection.Open()

        Try
            Return GetMeasUnitData(unitcode, connection)
        Finally
            connection.Close()
        End Try
    End Function

    Public Function GetMeasUnitData(ByVal unitcode As Integer, ByVal connection As IDbConnection) As MeasUnit
        Return GetMeasUnitData(unitcode, connection, Nothing)
    End Function

    ''' <summary>
    ''' Looks a unit up by SYSTEMCODE, not by CODE, and only among current rows. Because Return is
    ''' skipped when Read finds no row, the function then yields Nothing.
    ''' </summary>
    Public Function GetMeasUnitData(ByVal unitcode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnit

        Helpers.ClearParameters(cmdQueryMeasUnit.Parameters)
        cmdQueryMeasUnit.Parameters("SYSTEMCODE").Value = unitcode
        cmdQueryMeasUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdQueryMeasUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        ' The Finally block closes the reader on both paths, including the early Return.
        Dim Reader As IDataReader = cmdQueryMeasUnit.ExecuteReader(CommandBehavior.SingleResult)

        Try
            If Reader.Read Then
                Return GetMeasUnitDataByReader(Reader)
            End If
        Finally
            Reader.Close()
        End Try
    End Function

    Public Function GetAllMeasUnitData(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnitsList
        Return GetAllUnitList(connection, transaction)
    End Function


    Public Function GetAllMeasUnitData(ByVal connection As IDbConnection) As MeasUnitsList
        Return GetAllUnitList(connection, Nothing)
    End Function

    ''' <summary>
    ''' Same lookup by row CODE, with no preloaded DataSet and no transaction.
    ''' </summary>
    Public Function GetMeasUnitDatabyDBCode(ByVal unitcode As Integer, ByVal connection As IDbConnection) As MeasUnit
        Return GetMeasUnitDatabyDBCode(unitcode, Nothing, connection)
    End Function

    Public Function GetMeasUnitDatabyDBCode(ByVal unitcode As Integer, ByVal dsQueryAllMeasUnitByDbCode As DataSet, ByVal connection As IDbConnection) As MeasUnit
        Return GetMeasUnitDatabyDBCode(unitcode, dsQueryAllMeasUnitByDbCode, connection, Nothing)
    End Function

    ''' <summary>
    ''' Looks up one stored version by its row CODE, whether or not that version is the newest or is
    ''' removed. The result is built by GetMeasUnitDataByReader, so the source must expose
    ''' SYSTEMCODE under its own name.
    ''' </summary>
    Public Function GetMeasUnitDatabyDBCode(ByVal unitcode As Integer, ByVal dsQueryAllMeasUnitByDbCode As DataSet, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As MeasUnit
        Dim reader As IDataReader
        Helpers.ClearParameters(cmdQueryMeasUnitByDbCode.Parameters)
        cmdQueryMeasUnitByDbCode.Parameters("CODE").Value = unitcode
        cmdQueryMeasUnitByDbCode.Connection = CType(connection, OleDb.OleDbConnection)
        cmdQueryMeasUnitByDbCode.Transaction = CType(transaction, OleDb.OleDbTransaction)
        ' When a preloaded DataSet is supplied it is searched instead of the database, and the
        ' command is prepared but never run. The DataSet's first table must hold CODE and the
        ' columns that GetMeasUnitDataByReader reads.
        If Not (dsQueryAllMeasUnitByDbCode Is Nothing) Then
            reader = FindAndConvertDatasetToIDatareader(dsQueryAllMeasUnitByDbCode, unitcode, connection)
        Else
            reader = cmdQueryMeasUnitByDbCode.ExecuteReader(CommandBehavior.SingleResult)
        End If
        Try
            If reader.Read Then
                Return GetMeasUnitDataByReader(reader)
            End If
        Finally
            reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Copies the matching row of the first table into a new one-row table and returns a reader
    ''' over it. The connection argument is not used.
    ''' </summary>
    Public Function FindAndConvertDatasetToIDatareader(ByVal dsMultipleRows As DataSet, ByVal unitcode As Integer, ByVal connection As IDbConnection) As IDataReader
        Dim rowsCount As Integer = dsMultipleRows.Tables(0).Rows.Count - 1
        Dim row As Integer = 0
        Dim rowPos As Integer = 0
        ' The scan does not stop at the first hit, so the last row whose CODE matches wins. If no
        ' row matches, rowPos stays 0 and the first row is returned instead.
        For row = 0 To rowsCount
            If (dsMultipleRows.Tables(0).Rows(row).Item("CODE").ToString = unitcode.ToString) Then
                rowPos = row

            End If
        Next

        Dim dsSingleRow As DataSet = New DataSet
        Dim dsTable As DataTable = dsMultipleRows.Tables(0)
        ' Clone copies only the schema, so the table starts empty and holds exactly the one
        ' imported row.
        Dim dsClone As DataTable = dsTable.Clone ' Creates the Structure
        dsClone.ImportRow(dsTable.Rows(rowPos))
        dsSingleRow.Tables.Add(dsClone)
        ' AcceptChanges marks the imported row as unchanged before the reader is created over it.
        dsSingleRow.AcceptChanges()

        Return dsSingleRow.Tables(0).CreateDataReader

    End Function

    ''' <summary>
    ''' Pairs with queries that return SYSTEMCODE under its own name: cmdQueryMeasUnit,
    ''' cmdQueryMeasUnitByDbCode and the single-row reader built from a DataSet.
    ''' </summary>
    Friend Function GetMeasUnitDataByReader(ByVal reader As IDataReader) As MeasUnit
        Return New MeasUnit(ReadDb.GetInt32(reader, "QUANTITYCODE"), _
                                            ReadDb.GetInt32(reader, "SYSTEMCODE"), _
                                            ReadDb.GetString(reader, "UNITNAME"), _
                                            ReadDb.GetDouble(reader, "FACTOR"), _
                                            ReadDb.GetDouble(reader, "CONSTANT"), _
                                            ReadDb.GetInt32(reader, "REFERUNITCODE"))
    End Function

    ''' <summary>
    ''' Pairs with queries that alias SYSTEMCODE as MUCODE, namely cmdSelectUnitList and
    ''' cmdQueryAllMeasUnit. Calling it on a reader without that alias would fail on the MUCODE
    ''' column.
    ''' </summary>
    Friend Function GetUnit(ByVal reader As IDataReader) As MeasUnit
        Return New MeasUnit(ReadDb.GetInt32(reader, "QUANTITYCODE"), _
                                            ReadDb.GetInt32(reader, "MUCODE"), _
                                            ReadDb.GetString(reader, "UNITNAME"), _
                                            ReadDb.GetDouble(reader, "FACTOR"), _
                                            ReadDb.GetDouble(reader, "CONSTANT"), _
                                            ReadDb.GetInt32(reader, "REFERUNITCODE"))
    End Function

    ''' <summary>
    ''' Returns the CODE of the first current row whose symbol matches, whatever its quantity.
    ''' ExecuteScalar gives Nothing when no row matches, which becomes 0.
    ''' </summary>
    Public Function GetCodeForUnit(ByRef unitname As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Dim code As Object

        Helpers.ClearParameters(cmdGetCodeForUnit.Parameters)
        ' A Nothing symbol is sent as DBNull, since a null parameter value cannot be sent as is.
        If unitname Is Nothing Then
            cmdGetCodeForUnit.Parameters("SIUNIT").Value = DBNull.Value
        Else
            cmdGetCodeForUnit.Parameters("SIUNIT").Value = unitname
        End If

        cmdGetCodeForUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetCodeForUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        code = cmdGetCodeForUnit.ExecuteScalar

        If code Is Nothing Then
            GetCodeForUnit = 0
        Else
            GetCodeForUnit = CType(code, Integer)
        End If
    End Function

    ''' <summary>
    ''' Narrows GetCodeForUnit to one quantity. InsertUnit and UpdateUserDefinedUnit use it to find
    ''' the row they have just written, so symbol and quantity must identify a single current row.
    ''' </summary>
    Public Function GetCodeForQuantityUnit(ByVal quantityCode As Integer, ByVal unitname As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Dim code As Object
        Helpers.ClearParameters(cmdGetCodeForQuantityUnit.Parameters)

        If unitname Is Nothing Then
            cmdGetCodeForQuantityUnit.Parameters("SIUNIT").Value = DBNull.Value
        Else
            cmdGetCodeForQuantityUnit.Parameters("SIUNIT").Value = unitname
        End If

        cmdGetCodeForQuantityUnit.Parameters("QUANTITYCODE").Value = quantityCode

        cmdGetCodeForQuantityUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetCodeForQuantityUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        code = cmdGetCodeForQuantityUnit.ExecuteScalar

        If code Is Nothing Then
            GetCodeForQuantityUnit = 0
        Else
            GetCodeForQuantityUnit = CType(code, Integer)
        End If
    End Function

    ''' <summary>
    ''' Writes a unit in two steps: it inserts with SYSTEMCODE and REFERUNITCODE set to 0, then
    ''' reads back the new CODE and updates the row. The update makes SYSTEMCODE equal that CODE,
    ''' which starts the unit's version chain.
    ''' </summary>
    Public Function InsertUnit(ByRef unit As MeasUnit, _
                                ByVal connection As IDbConnection, _
                                ByVal transaction As IDbTransaction) As MeasUnit
        Dim code As Integer


        cmdInserUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdInserUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        cmdInserUnit.Parameters("QUANTITYCODE").Value = unit.QuantityCode
        cmdInserUnit.Parameters("CONSTANT").Value = unit.Const
        cmdInserUnit.Parameters("FACTOR").Value = unit.Factor
        cmdInserUnit.Parameters("SIUNIT").Value = unit.Symbol
        cmdInserUnit.Parameters("UNITNAME").Value = unit.Symbol 'symbol is used as unitname because ms access doesn't like us having both symbol and the unitname because it uses a reserved name
        cmdInserUnit.Parameters("REFERUNITCODE").Value = 0
        cmdInserUnit.Parameters("SYSTEMCODE").Value = 0

        cmdInserUnit.ExecuteNonQuery()

        ' The new CODE is found again by quantity and symbol, because the insert command does not
        ' return it.
        code = GetCodeForQuantityUnit(unit.QuantityCode, unit.Symbol, connection, transaction)

        cmdUpdateRefUnitCodeAndSystemCode.Connection = CType(connection, OleDb.OleDbConnection)
        cmdUpdateRefUnitCodeAndSystemCode.Transaction = CType(transaction, OleDb.OleDbTransaction)

        cmdUpdateRefUnitCodeAndSystemCode.Parameters("Original_CODE").Value = code
        cmdUpdateRefUnitCodeAndSystemCode.Parameters("SYSTEMCODE").Value = code

        ' A negative RefUnit, which the system-unit query shows as the range of system codes, is
        ' kept. Zero or positive makes the unit refer to itself; for example, with a new CODE of
        ' 57, RefUnit -3 stores -3 while RefUnit 5 stores 57.
        If unit.RefUnit < 0 Then
            cmdUpdateRefUnitCodeAndSystemCode.Parameters("REFERUNITCODE").Value = unit.RefUnit
        Else
            cmdUpdateRefUnitCodeAndSystemCode.Parameters("REFERUNITCODE").Value = code
        End If

        cmdUpdateRefUnitCodeAndSystemCode.ExecuteNonQuery()

        ' The reference code is read back from the parameter, so the returned unit carries
        ' whichever of the two branches was taken.
        Return New MeasUnit(unit.QuantityCode, _
                            code, _
                            unit.Symbol, _
                            unit.Factor, _
                            unit.Const, _
                            CType(cmdUpdateRefUnitCodeAndSystemCode.Parameters("REFERUNITCODE").Value, Integer))

    End Function

    ''' <summary>
    ''' Changes a user-defined unit and returns the CODE of the row that now holds it. A code of 0
    ''' or below matches the system units, which are never touched, and the function returns the
    ''' Integer default 0.
    ''' </summary>
    Public Function UpdateUserDefinedUnit(ByRef unit As MeasUnit, _
                                          ByVal unitCode As Integer, _
                                          ByVal connection As IDbConnection, _
                                          ByVal transaction As IDbTransaction) As Integer
        If unitCode > 0 Then
            Dim cmd As IDbCommand = Nothing
            Dim sql As New StringBuilder
            Try

                Dim bIsReferenced As Boolean = False
                ' Any ENTITYHISTORY row whose RANGEUNITCODE is this CODE counts as a reference, so
                ' one row is enough to decide.
                sql.Append("SELECT RANGEUNITCODE FROM ENTITYHISTORY WHERE RANGEUNITCODE = " & unitCode)
                cmd = New OleDbCommand(sql.ToString(), CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                Dim reader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If reader.Read Then
                    bIsReferenced = True
                End If
                reader.Close()

                If bIsReferenced Then
                    'if the unit has been referenced we need to:
                    '-set isnewest 0 for the current unit
                    '-create a new unit row with the same system code as the one we are trying to update
                    '-set isnewest 1 on the new unit
                    sql.Length = 0

                    ' The system code is read from the stored row, so the new version joins the
                    ' same SYSTEMCODE chain.
                    sql.Append("SELECT SYSTEMCODE FROM MEASUNIT WHERE CODE = " & unitCode)
                    cmd = New OleDbCommand(sql.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    Dim intSysCode As Integer = CType(cmd.ExecuteScalar, Integer)

                    sql.Length = 0
                    ' This must run before the insert and the lookup below. Otherwise two current
                    ' rows would share the symbol, and the lookup could return the old CODE.
                    sql.Append("UPDATE MEASUNIT SET ISNEWEST = 0 WHERE SYSTEMCODE = " & intSysCode & "  ")
                    cmd = New OleDbCommand(sql.ToString, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
                    cmd.ExecuteNonQuery()

                    cmdInserUnit.Connection = CType(connection, OleDb.OleDbConnection)
                    cmdInserUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

                    cmdInserUnit.Parameters("QUANTITYCODE").Value = unit.QuantityCode
                    cmdInserUnit.Parameters("CONSTANT").Value = unit.Const
                    cmdInserUnit.Parameters("FACTOR").Value = unit.Factor
                    cmdInserUnit.Parameters("SIUNIT").Value = unit.Symbol
                    cmdInserUnit.Parameters("UNITNAME").Value = unit.Symbol 'symbol is used as unitname because ms access doesn't like us having both symbol and the unitname because it uses a reserved name
                    ' Unlike InsertUnit, the reference code is stored exactly as given, with no
                    ' self-reference rule.
                    cmdInserUnit.Parameters("REFERUNITCODE").Value = unit.RefUnit
                    cmdInserUnit.Parameters("SYSTEMCODE").Value = intSysCode

                    cmdInserUnit.ExecuteNonQuery()

                    ' The new version has a new CODE, which is returned so callers can replace the
                    ' code they hold.
                    UpdateUserDefinedUnit = GetCodeForQuantityUnit(unit.QuantityCode, unit.Symbol, connection, transaction)

                Else

                    ' With no history reference the row is changed in place, and its CODE stays
                    ' the same. Only FACTOR and REFERUNITCODE are written, so a changed symbol or
                    ' constant is not stored on this path.
                    cmdUpdateUserDefinedUnit.Connection = CType(connection, OleDb.OleDbConnection)
                    cmdUpdateUserDefinedUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

                    cmdUpdateUserDefinedUnit.Parameters("CODE").Value = unitCode
                    cmdUpdateUserDefinedUnit.Parameters("FACTOR").Value = unit.Factor
                    cmdUpdateUserDefinedUnit.Parameters("REFERUNITCODE").Value = unit.RefUnit

                    cmdUpdateUserDefinedUnit.ExecuteNonQuery()

                    UpdateUserDefinedUnit = unitCode

                End If

            Catch ex As OleDb.OleDbException
                ' OLE DB errors are passed on to the caller. Any other exception also propagates,
                ' since it is not caught here.
                Throw ex
            Finally
                ' Only the command held in cmd at this point is disposed.
                If Not (cmd Is Nothing) Then
                    cmd.Dispose()
                End If
            End Try

        End If

    End Function

    ''' <summary>
    ''' Takes the sensor's unit from a list already in memory rather than from the database. The
    ''' connection is only used for a thermocouple's reference junction.
    ''' </summary>
    Public Sub SupplementMeasUnitData(ByVal measUnitList As MeasUnitsList, ByRef snsr As MeasSensor, ByVal connection As IDbConnection)

        If Not (snsr Is Nothing) Then
            Try
                Dim i As Integer
                ' The scan does not stop at a match, so when codes repeat the last matching list
                ' entry is the unit that stays set.
                For i = 0 To measUnitList.Count - 1
                    If measUnitList.Item(i).UnitCode = snsr.ElOutUnit.UnitCode Then
                        snsr.SetUnit(measUnitList.Item(i))
                    End If
                Next
            Catch
            End Try

            If TypeOf snsr Is SensorTC Then

                SuppRefJunctionMeasUnitData(CType(snsr, SensorTC).RJ, connection)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Resolves the junction's unit code through GetMeasUnitData, which treats it as a SYSTEMCODE.
    ''' Junction types other than ManualRJ and ExternalRJ are left unchanged.
    ''' </summary>
    Public Sub SuppRefJunctionMeasUnitData(ByRef rj As RefJunction, ByVal connection As IDbConnection)

        If Not (rj Is Nothing) Then

            If TypeOf rj Is ManualRJ Then

                ' A failed lookup is ignored, so the junction keeps its current unit.
                Try

                    CType(rj, ManualRJ).Temperature.SetUnit(GetMeasUnitData(CType(rj, ManualRJ).Temperature.Unit.UnitCode, connection))

                Catch

                End Try

            ElseIf TypeOf rj Is ExternalRJ Then

                Try

                    CType(rj, ExternalRJ).Sensor.SetUnit(GetMeasUnitData(CType(rj, ExternalRJ).Sensor.ElOutUnit.UnitCode, connection))

                Catch

                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same as SupplementMeasUnitData, but it reads the sensor's unit from the database by its unit
    ''' code instead of from a list.
    ''' </summary>
    Public Sub SuppMeasSensorMeasUnitData(ByRef snsr As MeasSensor, ByVal connection As IDbConnection)

        If Not (snsr Is Nothing) Then

            Try

                snsr.SetUnit(GetMeasUnitData(snsr.ElOutUnit.UnitCode, connection))

            Catch
            End Try

            If TypeOf snsr Is SensorTC Then

                SuppRefJunctionMeasUnitData(CType(snsr, SensorTC).RJ, connection)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Does the same work as SuppMeasSensorMeasUnitData without catching anything, so any lookup
    ''' error reaches the caller.
    ''' </summary>
    Friend Sub GetMeasUnitData(ByRef snsr As MeasSensor, ByVal connection As IDbConnection)

        If (Not (snsr Is Nothing)) Then

            snsr.SetUnit(GetMeasUnitData(snsr.ElOutUnit.UnitCode, connection))

            'TC:
            If TypeOf snsr Is SensorTC Then
                GetMeasUnitData(CType(snsr, SensorTC).RJ, connection)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Counterpart of SuppRefJunctionMeasUnitData that lets exceptions propagate.
    ''' </summary>
    Public Sub GetMeasUnitData(ByRef rj As RefJunction, ByVal connection As IDbConnection)

        If (Not (rj Is Nothing)) Then

            If TypeOf rj Is ManualRJ Then
                CType(rj, ManualRJ).Temperature.SetUnit(GetMeasUnitData(CType(rj, ManualRJ).Temperature.Unit.UnitCode, connection))
            ElseIf TypeOf rj Is ExternalRJ Then
                CType(rj, ExternalRJ).Sensor.SetUnit(GetMeasUnitData(CType(rj, ExternalRJ).Sensor.ElOutUnit.UnitCode, connection))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads the VALUE column of one row from any lookup table named by the caller. A missing row
    ''' gives Nothing, while an error gives an empty string.
    ''' </summary>
    Public Function GetValueForCode(ByVal table As String, ByVal code As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String
        Dim cmd As IDbCommand
        cmd = New OleDbCommand("SELECT VALUE FROM " & table & " WHERE CODE = " & code, CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
        Try
            GetValueForCode = CType(cmd.ExecuteScalar, String)
        Catch
            GetValueForCode = ""
        End Try
        cmd.Dispose()
    End Function

    ''' <summary>
    ''' Loads CODE and VALUE of each named table into its own DataSet. The table name is read with
    ''' Item(i), so htTables must use the integer keys 0 to Count-1, and position i of the result
    ''' then matches key i.
    ''' </summary>
    Public Function GetAllDataAdapters(ByVal htTables As Hashtable, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As DataSet()
        Dim strSQL As String
        Dim i As Integer
        Dim ds(htTables.Count - 1) As DataSet

        For i = 0 To htTables.Count - 1
            strSQL = "SELECT CODE, VALUE FROM " & htTables.Item(i)
            Dim dsTable As New DataSet
            Dim oleDA As New OleDbDataAdapter(strSQL, CType(connection, OleDbConnection))
            oleDA.SelectCommand.Transaction = CType(transaction, OleDbTransaction)
            oleDA.Fill(dsTable)
            oleDA.Dispose()
            ds(i) = dsTable
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Finds the key whose table name matches and uses that key as the index into ds, which matches
    ''' the layout built by GetAllDataAdapters. For example, a name stored under key 1 is read from
    ''' ds(1).
    ''' </summary>
    Public Function GetValueForCodeFromAdapter(ByVal table As String, ByVal code As Integer, ByVal htTables As Hashtable, ByVal ds() As DataSet) As String
        Dim key As Object
        Dim tableNumber As Integer
        ' If no name matches, tableNumber stays 0, so the first DataSet is searched.
        For Each key In htTables.Keys
            If htTables.Item(key).ToString = table Then
                tableNumber = CType(key, Integer)
            End If
        Next
        Dim i As Integer
        GetValueForCodeFromAdapter = Nothing
        ' Column 0 is CODE and column 1 is VALUE. The last matching row wins, and Nothing is
        ' returned when no row matches.
        For i = 0 To ds(tableNumber).Tables(0).Rows.Count - 1
            If ds(tableNumber).Tables(0).Rows(i).Item(0).ToString = code.ToString Then
                GetValueForCodeFromAdapter = ds(tableNumber).Tables(0).Rows(i).Item(1).ToString
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the QUANTITYCODE of the first current row with this symbol. No match gives 0,
    ''' because Nothing converts to 0, while an exception gives -14.
    ''' </summary>
    Public Function GetQuantityForUnit(ByRef unitname As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Helpers.ClearParameters(cmdGetQuantityForUnit.Parameters)

        cmdGetQuantityForUnit.Parameters("SIUNIT").Value = unitname
        cmdGetQuantityForUnit.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetQuantityForUnit.Transaction = CType(transaction, OleDb.OleDbTransaction)

        Try
            Return CType(cmdGetQuantityForUnit.ExecuteScalar, Integer)
        Catch
            Return -14
        End Try
    End Function

    ''' <summary>
    ''' Returns the CODE of the QUANTITY row whose VALUE equals the name. As above, no match gives 0
    ''' and an exception gives -14.
    ''' </summary>
    Public Function GetQuantity(ByRef quantityname As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Helpers.ClearParameters(cmdGetCodeForQuantity.Parameters)

        cmdGetCodeForQuantity.Parameters("VALUE").Value = quantityname
        cmdGetCodeForQuantity.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetCodeForQuantity.Transaction = CType(transaction, OleDb.OleDbTransaction)

        Try
            Return CType(cmdGetCodeForQuantity.ExecuteScalar, Integer)
        Catch
            Return -14
        End Try
    End Function

    ''' <summary>
    ''' Set only by the constructor that takes a string; without it the one-argument GetMeasUnitData
    ''' cannot open a connection.
    ''' </summary>
    Private separateConnectionString As String

#End Region

#Region " write to database "

    Public Event OnDataChangedEvent As OnDataChangedEventDelegate

#End Region

End Class
