' Reads and maintains manufacturer, model, calibrator-model and module-model rows through OleDb,
' for pick lists and for deletion. Instance methods reuse a few prepared commands built in
' InitializeComponent, point each one at the caller's connection and transaction (usually the
' inherited DataConnection) just before running it, and turn reader rows into Model,
' CalibratorModel, Manufacturer or CalModuleModel arrays. Shared methods build their SQL on the
' spot and run it in the given IDataConnection's transaction. Deletion first gathers a link bit
' mask, then either deletes the row or sets REMOVED = 1, and then drops linked documents.
' UpdateCalibratorManufacturerAndModels clears the REMOVED flag again for a manufacturer and its
' calibrator and module models.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Text
Imports ValleRo
Imports ValleRo.RenleRo


Public Class DbhModel
    Inherits DbhBase

#Region " Designer support "
    'Required for designer support
    Private components As IContainer

    ''' <summary>
    ''' Chains to the parameterless constructor so the commands exist before DataConnection is
    ''' assigned. The instance query methods read their connection and transaction from
    ''' DataConnection, so it must be set before they are called.
    ''' </summary>
    Public Sub New(dataConnection As IDataConnection)
        Me.New()
        Me.DataConnection = dataConnection
    End Sub

    ''' <summary>
    ''' Adding the instance to the container means the container disposes it along with its other
    ''' components.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components list is released only on an explicit Dispose. The base class is then
        ' disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required for Designer support
    Protected WithEvents OleDbConnection1 As OleDb.OleDbConnection
    ''' <summary>
    ''' These commands are prepared once per instance and shared by its methods. Every method
    ''' overwrites Connection and Transaction before executing, so calls on one instance must not
    ''' overlap.
    ''' </summary>
    Protected WithEvents cmdGetModelManufList As OleDb.OleDbCommand
    Protected WithEvents cmdGetCalModelManufList As OleDb.OleDbCommand
    Protected WithEvents cmdGetManufacturerList As OleDb.OleDbCommand
    Protected WithEvents cmdGetModelListByManuf As OleDb.OleDbCommand
    Protected WithEvents cmdGetExistingManufacturer As OleDb.OleDbCommand

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetModelManufList = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetCalModelManufList = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetManufacturerList = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetModelListByManuf = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExistingManufacturer = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False" &
    ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist S" &
    "ecurity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=ws01.example;Use Encryption for " &
    "Data=False;Packet Size=4096"
        '
        'cmdGetModelManufList
        '
        Me.cmdGetModelManufList.CommandText = "SELECT MODEL.CODE, MODEL.ID, MODEL.NAME AS DESCRIPTION, MANUFACTUR.NAME FROM MODE" &
    "L INNER JOIN MANUFACTUR ON MODEL.MANUFCODE = MANUFACTUR.CODE WHERE (MODEL.REMOVE" &
    "D = 0) AND (MANUFACTUR.REMOVED = 0) ORDER BY MANUFACTUR.NAME, MODEL.ID"
        Me.cmdGetModelManufList.CommandTimeout = 10
        Me.cmdGetModelManufList.Connection = Me.OleDbConnection1
        '
        'cmdGetCalModelManufList
        '
        Me.cmdGetCalModelManufList.CommandText = "SELECT CALMODEL.CODE, CALMODEL.MODEL, CALMODEL.ISWEIGHTSET, MANUFACTUR.NAME FROM C" &
    "ALMODEL INNER JOIN MANUFACTUR ON CALMODEL.MANUFCODE = MANUFACTUR.CODE WHERE (CAL" &
    "MODEL.REMOVED = 0) AND (MANUFACTUR.REMOVED = 0) ORDER BY MANUFACTUR.NAME, CALMOD" &
    "EL.MODEL"
        Me.cmdGetCalModelManufList.Connection = Me.OleDbConnection1
        '
        'cmdGetManufacturerList
        '
        Me.cmdGetManufacturerList.CommandText = "SELECT CODE, NAME FROM MANUFACTUR WHERE (REMOVED = 0) ORDER BY NAME"
        Me.cmdGetManufacturerList.CommandTimeout = 10
        Me.cmdGetManufacturerList.Connection = Me.OleDbConnection1
        '
        'cmdGetModelListByManuf
        '
        Me.cmdGetModelListByManuf.CommandText = "SELECT MODEL.CODE, MODEL.ID, MODEL.NAME FROM MANUFACTUR INNER JOIN MODEL ON MANUFA" &
    "CTUR.CODE = MODEL.MANUFCODE WHERE (MANUFACTUR.CODE = ?) AND (MODEL.REMOVED = 0) " &
    "ORDER BY MODEL.ID"
        Me.cmdGetModelListByManuf.CommandTimeout = 10
        Me.cmdGetModelListByManuf.Connection = Me.OleDbConnection1
        Me.cmdGetModelListByManuf.Parameters.Add(New System.Data.OleDb.OleDbParameter("MANUFACTURCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'cmdGetExistingManufacturer
        '
        Me.cmdGetExistingManufacturer.CommandText = "SELECT CODE, REMOVED FROM MANUFACTUR WHERE (CODE <> ?) AND (NAME = ?)"
        Me.cmdGetExistingManufacturer.Connection = Me.OleDbConnection1
        Me.cmdGetExistingManufacturer.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        Me.cmdGetExistingManufacturer.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))

    End Sub

#End Region

    ''' <summary>
    ''' Runs the same query as the other overload, but on a separate connection under a
    ''' ReadUncommitted transaction. BeginTransaction needs the connection to be open already. The
    ''' Finally block closes that connection even if the read fails, so the caller cannot reuse it
    ''' afterwards.
    ''' </summary>
    Public Function GetModelManufList(ByVal separatedConnection As OleDbConnection, ByVal bDisplayDescription As Boolean) As Model()
        Dim newtrans As OleDbTransaction = separatedConnection.BeginTransaction(IsolationLevel.ReadUncommitted)
        ' The shared command stays bound to this connection and transaction until the next method
        ' rebinds it.
        Me.cmdGetModelManufList.Connection = separatedConnection
        Me.cmdGetModelManufList.Transaction = newtrans

        Dim dr As OleDbDataReader = Nothing
        Dim models As New ArrayList

        Try
            dr = cmdGetModelManufList.ExecuteReader(CommandBehavior.SingleResult)
            models = GetModelsByReader(dr, bDisplayDescription)
        Finally
            If dr IsNot Nothing Then dr.Close()
            separatedConnection.Close()
        End Try

        ' ToArray with a type argument builds a typed array, and the CType turns it into Model().
        ' If the query returns no rows, the result is an empty array.
        Return CType(models.ToArray(GetType(Model)), Model())
    End Function

    ''' <summary>
    ''' Uses the inherited DataConnection, so the read takes part in whatever transaction is
    ''' currently open there.
    ''' </summary>
    Public Function GetModelManufList(ByVal bDisplayDescription As Boolean) As Model()
        Me.cmdGetModelManufList.Connection = DataConnection.DbConnection
        Me.cmdGetModelManufList.Transaction = DataConnection.DbTransaction

        Dim dr As OleDbDataReader = Nothing
        Dim models As New ArrayList

        Try
            dr = cmdGetModelManufList.ExecuteReader(CommandBehavior.SingleResult)
            models = GetModelsByReader(dr, bDisplayDescription)
        Finally
            If dr IsNot Nothing Then _
                dr.Close()
        End Try

        Return CType(models.ToArray(GetType(Model)), Model())
    End Function

    ''' <summary>
    ''' Builds the display text from each row and keys it by CODE. For example, NAME "Maker", ID
    ''' "X1" and DESCRIPTION "Scale" give "Maker : X1, Scale" when descriptions are requested. A
    ''' blank or whitespace-only description, or bDisplayDescription = False, gives "Maker : X1".
    ''' </summary>
    Private Function GetModelsByReader(ByVal odbReader As OleDbDataReader, ByVal bDisplayDescription As Boolean) As ArrayList
        Dim models As New ArrayList

        Do While odbReader.Read
            If bDisplayDescription AndAlso Trim(odbReader.Item("DESCRIPTION").ToString).Length > 0 Then
                models.Add(New Model(odbReader.Item("NAME").ToString & " : " & odbReader.Item("ID").ToString & ", " & odbReader.Item("DESCRIPTION").ToString, CInt(odbReader.Item("CODE"))))
            Else
                models.Add(New Model(odbReader.Item("NAME").ToString & " : " & odbReader.Item("ID").ToString, CInt(odbReader.Item("CODE"))))
            End If
        Loop

        Return models
    End Function

    ''' <summary>
    ''' Delegates to the overload using the inherited connection and transaction.
    ''' </summary>
    Public Function GetCalModelManufList() As CalibratorModel()
        Return GetCalModelManufList(DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetCalModelManufList(ByVal connctn As OleDbConnection, ByVal transctn As OleDbTransaction) As CalibratorModel()
        Me.cmdGetCalModelManufList.Connection = connctn
        Me.cmdGetCalModelManufList.Transaction = transctn

        Dim dr As OleDbDataReader = Nothing
        Dim cmdls As New ArrayList

        Try
            dr = cmdGetCalModelManufList.ExecuteReader(CommandBehavior.SingleResult)
            Do While dr.Read
                ' Display text is the manufacturer name and the calibrator model, for example
                ' "Maker : C20".
                Dim cmdl As New CalibratorModel(dr("NAME").ToString & " : " & dr("MODEL").ToString, CInt(dr("CODE")))
                ' A null ISWEIGHTSET is treated as false, and the item keeps its default visible
                ' type.
                If Not IsDBNull(dr("ISWEIGHTSET")) AndAlso CBool(dr("ISWEIGHTSET")) Then cmdl.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_SET_MODEL)
                cmdls.Add(cmdl)
            Loop
        Finally
            If dr IsNot Nothing Then _
               dr.Close()
        End Try

        Return CType(cmdls.ToArray(GetType(CalibratorModel)), CalibratorModel())
    End Function

    ''' <summary>
    ''' Delegates to the overload using the inherited connection and transaction.
    ''' </summary>
    Public Function GetManufacturerList() As Manufacturer()
        Return GetManufacturerList(DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetManufacturerList(ByVal connctn As OleDbConnection, ByVal transctn As OleDbTransaction) As Manufacturer()
        Me.cmdGetManufacturerList.Connection = connctn
        Me.cmdGetManufacturerList.Transaction = transctn

        Dim dr As OleDbDataReader = Nothing
        Dim manufs As New ArrayList

        Try
            dr = cmdGetManufacturerList.ExecuteReader(CommandBehavior.SingleResult)
            ' Only manufacturers with REMOVED = 0 are returned, ordered by name.
            Do While dr.Read
                manufs.Add(New Manufacturer(dr("NAME").ToString, CInt(dr("CODE"))))
            Loop
        Finally
            If dr IsNot Nothing Then _
               dr.Close()
        End Try

        Return CType(manufs.ToArray(GetType(Manufacturer)), Manufacturer())
    End Function

    ''' <summary>
    ''' Delegates to the overload using the inherited connection and transaction.
    ''' </summary>
    Public Function GetModelListByManuf(ByVal manufacturer As ListObj) As Model()
        Return GetModelListByManuf(manufacturer, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetModelListByManuf(ByVal manufacturer As ListObj, ByVal connctn As OleDbConnection, ByVal transctn As OleDbTransaction) As Model()
        Me.cmdGetModelListByManuf.Connection = connctn
        Me.cmdGetModelListByManuf.Transaction = transctn

        Dim dr As OleDbDataReader = Nothing
        Dim models As New ArrayList

        Try
            ' The argument must actually be a Manufacturer, otherwise CType throws
            ' InvalidCastException. Its DbCode fills the single positional "?" in the WHERE
            ' clause.
            Me.cmdGetModelListByManuf.Parameters("MANUFACTURCODE").Value = CType(manufacturer, Manufacturer).DbCode

            dr = cmdGetModelListByManuf.ExecuteReader(CommandBehavior.SingleResult)
            Do While dr.Read
                ' Here the model text is only ID, and NAME goes into Tip. This differs from
                ' GetModelsByReader, which puts manufacturer, ID and description into the text.
                Dim model As New Model(dr("ID").ToString, CInt(dr("CODE")))
                model.Tip = dr("NAME").ToString
                models.Add(model)
            Loop
        Finally
            If dr IsNot Nothing Then _
               dr.Close()
        End Try

        Return CType(models.ToArray(GetType(Model)), Model())
    End Function

    ''' <summary>
    ''' Builds its own command, so it can be Shared. When manufacturer is Nothing, the MANUFCODE
    ''' filter is left out and module models of every manufacturer come back.
    ''' </summary>
    Public Shared Function GetCalModuleModelListByManuf(ByVal manufacturer As ListObj, ByVal connctn As OleDbConnection, ByVal transctn As OleDbTransaction) As CalModuleModel()
        Dim sqlstr As New StringBuilder
        sqlstr.Append("SELECT MODEL, DESCRIPTION, TYPECODE, EXTERNALMODULE, CODE FROM MODULEMODEL WHERE REMOVED = 0")
        If manufacturer IsNot Nothing Then _
            sqlstr.Append(" AND (MANUFCODE = " & CStr(manufacturer.DbCode) & ")")
        sqlstr.Append(" ORDER BY MODEL, DESCRIPTION")
        Dim cmd As New OleDbCommand(sqlstr.ToString, connctn, transctn)
        Dim dr As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim models As New ArrayList
        Do While dr.Read
            ' The separator here is ": " with no leading space, for example "M10: Input module".
            Dim model As New CalModuleModel(dr("MODEL").ToString & ": " & dr("DESCRIPTION").ToString, CInt(dr("CODE")))
            ' The TYPECODE test comes first. A row with TYPECODE 4096 gets WEIGHT_MODEL even when
            ' EXTERNALMODULE is true. Null values in either column leave the default visible type.
            If Not IsDBNull(dr("TYPECODE")) AndAlso CInt(dr("TYPECODE")) = 4096 Then
                model.SetVisibleType(ValleRo.RenleRo.ImageIndexes.WEIGHT_MODEL)
            ElseIf Not IsDBNull(dr("EXTERNALMODULE")) AndAlso CBool(dr("EXTERNALMODULE")) Then
                model.SetVisibleType(ValleRo.RenleRo.ImageIndexes.MOD_MODEL_EXT)
            End If
            models.Add(model)
        Loop
        dr.Close()
        cmd.Dispose()

        Return CType(models.ToArray(GetType(CalModuleModel)), CalModuleModel())
    End Function


    ''' <summary>
    ''' Returns a bit mask of the tables that reference the manufacturer: 2 for CALMODEL, 4 for
    ''' MODULEMODEL, 8 for MODEL. For example, links in CALMODEL and MODEL give 2 + 8 = 10. When
    ''' bRemoved is True, only rows with REMOVED = 0 count.
    ''' </summary>
    Public Shared Function GetIfCurrentManufacturerLinks(ByVal bRemoved As Boolean, ByVal manufacturer As Manufacturer, ByVal dataConnection As IDataConnection) As Integer
        Dim linkscmd As OleDbCommand = Nothing
        Dim linksstr As String = Nothing
        Dim loop_control, linkBits As Integer
        linkBits = 0
        loop_control = 1

        Do
            Dim sbSqlstr As New StringBuilder
            Select Case loop_control
                Case 1
                    linksstr = "CALMODEL"       '(bit index 1)
                Case 2
                    linksstr = "MODULEMODEL"
                Case 3
                    linksstr = "MODEL"
            End Select

            sbSqlstr.Append("SELECT CODE FROM " & linksstr & " WHERE MANUFCODE = " & CStr(manufacturer.DbCode))
            If bRemoved Then sbSqlstr.Append(" AND REMOVED = 0")

            Try
                linkscmd = New OleDbCommand(sbSqlstr.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                ' ExecuteScalar returns the CODE of the first matching row, or Nothing when there
                ' are none. A numeric, non-zero code sets the bit for this table.
                Dim checkvalue As Object = linkscmd.ExecuteScalar()
                If Not checkvalue Is Nothing AndAlso checkvalue IsNot System.DBNull.Value AndAlso _
                        IsNumeric(checkvalue) AndAlso CInt(checkvalue) <> 0 Then
                    ' loop_control 1, 2 and 3 add 2, 4 and 8, so bit 1 (value 1) is never set.
                    linkBits += CInt(2 ^ loop_control)
                End If
            Finally
                linkscmd.Dispose()
            End Try
            loop_control += 1
        Loop While loop_control <= 3

        Return linkBits
    End Function

    ''' <summary>
    ''' Passing False counts links from removed rows too. Any link of any kind keeps the
    ''' manufacturer row and only marks it REMOVED = 1. With no links at all, the row is deleted
    ''' outright.
    ''' </summary>
    Public Shared Sub DeleteManufacturer(ByVal manufObj As Manufacturer, ByVal dataConnection As IDataConnection)
        Dim executeCommand As IDbCommand = Nothing

        Try
            Dim ManufacturerLinks As Integer = GetIfCurrentManufacturerLinks(False, manufObj, dataConnection)
            If ManufacturerLinks = 0 Then
                executeCommand = New OleDbCommand("DELETE FROM MANUFACTUR WHERE CODE = " & CStr(manufObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                executeCommand.ExecuteNonQuery()
            Else
                executeCommand = New OleDbCommand("UPDATE MANUFACTUR SET REMOVED = 1 WHERE CODE = " & CStr(manufObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                ' A soft delete that matches no row raises InvalidOperationException, so a missing
                ' manufacturer is not reported as removed.
                If executeCommand.ExecuteNonQuery() < 1 Then _
                    Throw New InvalidOperationException
            End If

            If manufObj IsNot Nothing Then
                ' Linked documents are deleted in both the hard-delete and the soft-delete case,
                ' inside the same transaction.
                DbhDocumentLink.DeleteAllDocumentsForParent(manufObj.DbCode, ValtaRa.Constants.ParentTypes.MANUFACTUR, dataConnection)
            End If
        Catch odbExc As OleDbException
            Throw odbExc
        Finally
            If executeCommand IsNot Nothing Then
                executeCommand.Dispose()
            End If
        End Try
    End Sub

    Public Function ObjectKeyFieldValue(ByVal manufacturobj As Manufacturer, dataConnection As IDataConnection) As String
        ' Passes Code (not DbCode) with the NAME column, the MANUFACTUR table and the CODE key to
        ' DbhGeneral.GetValueWhereX. An argument whose static type is Manufacturer resolves to
        ' this overload instead of the ListObj one.
        Return DbhGeneral.GetValueWhereX(manufacturobj.Code, "NAME", "MANUFACTUR", "CODE", dataConnection)
    End Function

    Public Function ObjectKeyFieldValue(ByVal modelobj As ListObj, dataConnection As IDataConnection) As String
        ' Same lookup as above, but with the ID column of MODEL.
        Return DbhGeneral.GetValueWhereX(modelobj.Code, "ID", "MODEL", "CODE", dataConnection)
    End Function

    ''' <summary>
    ''' Returns 2 when a DEVICE row uses the model and 4 when a POSITION row uses it in any of its
    ''' three model columns. Both together give 6. Removed rows are not filtered out.
    ''' </summary>
    Public Shared Function GetIfCurrentModelLinks(ByVal model As ListObj, ByVal dataConnection As IDataConnection) As Integer
        Dim linkscmd As OleDbCommand = Nothing


        Dim loop_control, linkBits As Integer
        linkBits = 0
        loop_control = 1

        Do
            Dim sbSqlstr As New StringBuilder
            Select Case loop_control
                Case 1
                    sbSqlstr.Append("SELECT DEVCODE AS CODE FROM DEVICE WHERE MODELCODE = " + CStr(model.DbCode))
                Case 2
                    sbSqlstr.Append("SELECT POSCODE AS CODE FROM POSITION WHERE PRIMMODELCODE = " + CStr(model.DbCode))
                    sbSqlstr.Append(" OR SECNDMODELCODE = " + CStr(model.DbCode))
                    sbSqlstr.Append(" OR TERTMODELCODE = " + CStr(model.DbCode))
            End Select

            Try
                linkscmd = New OleDbCommand(sbSqlstr.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                Dim checkvalue As Object = linkscmd.ExecuteScalar()
                If Not checkvalue Is Nothing AndAlso checkvalue IsNot System.DBNull.Value AndAlso _
                    IsNumeric(checkvalue) AndAlso CInt(checkvalue) <> 0 Then
                    linkBits += CInt(2 ^ loop_control)
                End If
            Finally
                linkscmd.Dispose()
            End Try
            loop_control += 1
        Loop While loop_control <= 2

        Return linkBits
    End Function

    Public Shared Sub DeleteModel(ByVal modelObj As ListObj, ByVal dataConnection As IDataConnection)
        Dim executeCommand As IDbCommand = Nothing

        Try
            Dim modelLinks As Integer = GetIfCurrentModelLinks(modelObj, dataConnection)
            ' Position links are cleared column by column, so a position that refers to the model
            ' in several slots loses all of them.
            If (modelLinks And 4) = 4 Then
                '*** Update positions ***
                executeCommand = New OleDbCommand("UPDATE POSITION SET PRIMMODELCODE = NULL WHERE PRIMMODELCODE  = " & CStr(modelObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                executeCommand.CommandTimeout = 20
                executeCommand.ExecuteNonQuery()
                executeCommand.Dispose()
                executeCommand = New OleDbCommand("UPDATE POSITION SET SECNDMODELCODE = NULL WHERE SECNDMODELCODE  = " & CStr(modelObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                executeCommand.CommandTimeout = 20
                executeCommand.ExecuteNonQuery()
                executeCommand.Dispose()
                executeCommand = New OleDbCommand("UPDATE POSITION SET TERTMODELCODE = NULL WHERE TERTMODELCODE  = " & CStr(modelObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                executeCommand.CommandTimeout = 20
                executeCommand.ExecuteNonQuery()
                executeCommand.Dispose()
            End If

            ' The model row is deleted only when no device uses it. With devices linked, the row
            ' stays unchanged, but position references and documents are still removed.
            If (modelLinks And 2) = 0 Then
                executeCommand = New OleDbCommand("DELETE FROM MODEL WHERE CODE =" & CStr(modelObj.DbCode), dataConnection.DbConnection, dataConnection.DbTransaction)
                executeCommand.CommandTimeout = 20
                executeCommand.ExecuteNonQuery()
            End If


            If modelObj IsNot Nothing Then
                ' Documents are removed whether or not the model row itself was deleted.
                DbhDocumentLink.DeleteAllDocumentsForParent(modelObj.DbCode, ValtaRa.Constants.ParentTypes.MODEL, dataConnection)
            End If
        Catch odbExc As OleDbException
            Throw odbExc
        Finally
            If executeCommand IsNot Nothing Then
                executeCommand.Dispose()
            End If
        End Try
    End Sub

    '**** This method checks if another manufacturer with the same name exists, and if so if it is marked as Removed or not.
    '**** Return value:
    '       ...IsExistingManufacturer = 0 - no other manufacturer with this name exists
    '       ...IsExistingManufacturer = 1 - the manufacturer exists as a not-removed item
    '       ...IsExistingManufacturer = 2 - the manufacturer exists as a removed item
    Public Function IsExistingManufacturer(ByVal ManufCode As Integer, ByVal sManufacturer As String) As Integer
        ' Assigning to the function name sets the value returned when no row is read. The CODE <>
        ' ? condition keeps a manufacturer from matching itself while it is being renamed.
        IsExistingManufacturer = 0
        Me.cmdGetExistingManufacturer.Connection = DataConnection.DbConnection
        Me.cmdGetExistingManufacturer.Transaction = DataConnection.DbTransaction
        Dim dr As OleDbDataReader = Nothing
        Dim manufs As New ArrayList

        Try
            ' OleDb binds "?" placeholders by position, so CODE and NAME must stay in the same
            ' order as in the CommandText.
            cmdGetExistingManufacturer.Parameters("CODE").Value = ManufCode
            cmdGetExistingManufacturer.Parameters("NAME").Value = sManufacturer

            dr = cmdGetExistingManufacturer.ExecuteReader(CommandBehavior.SingleResult)
            ' Only the first matching row decides the result.
            If dr.Read Then
                If CBool(dr("REMOVED")) Then
                    Return 2 ' cant't insert or restore, but exists
                Else
                    Return 1
                End If
            End If
        Finally
            If dr IsNot Nothing Then _
                dr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sets REMOVED = 0 for the manufacturer and for all its CALMODEL and MODULEMODEL rows, in
    ''' three statements in the current transaction. MODEL rows are left unchanged.
    ''' </summary>
    Public Sub UpdateCalibratorManufacturerAndModels(ByVal ManufCode As Integer)
        Dim sqlcmd As IDbCommand = Nothing
        Try
            Dim sSqlstr As New System.Text.StringBuilder

            sSqlstr.Append("UPDATE MANUFACTUR SET REMOVED = 0 WHERE CODE = ")
            sSqlstr.Append(ManufCode)
            sqlcmd = New OleDbCommand(sSqlstr.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            sqlcmd.CommandTimeout = 10
            sqlcmd.ExecuteNonQuery()

            ' Setting Length to 0 empties the builder so it can be reused for the next statement.
            sSqlstr.Length = 0
            sSqlstr.Append("UPDATE CALMODEL SET REMOVED = 0 WHERE MANUFCODE =")
            sSqlstr.Append(ManufCode)
            sqlcmd = New OleDbCommand(sSqlstr.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            sqlcmd.CommandTimeout = 10
            sqlcmd.ExecuteNonQuery()

            sSqlstr.Length = 0
            sSqlstr.Append("UPDATE MODULEMODEL SET REMOVED = 0 WHERE MANUFCODE =")
            sSqlstr.Append(ManufCode)
            sqlcmd = New OleDbCommand(sSqlstr.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
            sqlcmd.CommandTimeout = 10
            sqlcmd.ExecuteNonQuery()

        Catch OleEx As OleDbException
            Throw
        Finally
            sqlcmd.Dispose()
        End Try
    End Sub

End Class
