' Reads and changes a tree of plant nodes stored in PLANTSTRUCTURE, where each row has a PARENT
' code and a PATH whose dots mark its depth. It also manages which person groups may see each node
' through PLANTACCESSIBILITY. Fixed lookups and writes use parameterized commands built once in
' InitializeComponent, while queries that depend on the user are assembled as SQL text on each
' call. Most methods run on DataConnection's connection and transaction. Non-supervisors see a
' node when one of their groups is linked to it or when it has no access rows at all, and
' branch-wide work matches PATH by prefix.
Imports System.Data.OleDb

Imports ValleRo
Imports ValleRo.Helpers

''' <summary>
''' Inherits DataConnection and helpers such as DuplicateApostrophe from DbhBase. Every command on
''' this class runs on whatever connection and transaction DataConnection exposes at the moment of
''' the call.
''' </summary>
Public Class DbhPlant
    Inherits FensaVik.DbhBase

#Region "Component Designer generated code"

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetPlantRoots = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPlantItems = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeletePlant = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetParentPath = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetUnderlyingNodes = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExistingNode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetExistingRootNode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPlantAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdDeletePlantAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertAccessibility = New System.Data.OleDb.OleDbCommand()
        Me.cmdClearAccessibility = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False;Ini" & _
            "tial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Secur" & _
            "ity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption for Data=" & _
            "False;Packet Size=4096"
        '
        'cmdGetPlantRoots
        '
        Me.cmdGetPlantRoots.CommandText = "SELECT CODE, TAG, ISACTIVE, PATH, DESCRIPTION, OWNERPERSONCODE, OWNERGROUPCODE FRO" & _
            "M PLANTSTRUCTURE WHERE (PARENT IS NULL) ORDER BY TAG"
        Me.cmdGetPlantRoots.Connection = Me.OleDbConnection1
        '
        'cmdGetPlantItems
        '
        Me.cmdGetPlantItems.CommandText = "SELECT CODE, TAG, ISACTIVE, PATH, DESCRIPTION, OWNERPERSONCODE, OWNERGROUPCODE FRO" & _
            "M PLANTSTRUCTURE WHERE (PARENT = ?) ORDER BY TAG"
        Me.cmdGetPlantItems.Connection = Me.OleDbConnection1
        Me.cmdGetPlantItems.Parameters.Add(New System.Data.OleDb.OleDbParameter("PARENT", System.Data.OleDb.OleDbType.[Integer], 4, "PARENT"))
        '
        'cmdDeletePlant
        '
        Me.cmdDeletePlant.CommandText = "DELETE FROM PLANTSTRUCTURE WHERE (CODE = ?)"
        Me.cmdDeletePlant.Connection = Me.OleDbConnection1
        Me.cmdDeletePlant.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        '
        'cmdGetParentPath
        '
        Me.cmdGetParentPath.CommandText = "SELECT PLANTSTRUCTURE_1.PATH FROM PLANTSTRUCTURE INNER JOIN PLANTSTRUCTURE PLANTST" & _
            "RUCTURE_1 ON PLANTSTRUCTURE.PARENT = PLANTSTRUCTURE_1.CODE WHERE (PLANTSTRUCTURE" & _
            ".CODE = ?)"
        Me.cmdGetParentPath.Connection = Me.OleDbConnection1
        Me.cmdGetParentPath.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'cmdGetUnderlyingNodes
        '
        Me.cmdGetUnderlyingNodes.CommandText = "SELECT CODE, TAG, PATH FROM PLANTSTRUCTURE WHERE (PATH LIKE ?) ORDER BY CODE DESC"
        Me.cmdGetUnderlyingNodes.Connection = Me.OleDbConnection1
        Me.cmdGetUnderlyingNodes.Parameters.Add(New System.Data.OleDb.OleDbParameter("PATH", System.Data.OleDb.OleDbType.VarWChar, 255, "PATH"))
        '
        'cmdGetExistingNode
        '
        Me.cmdGetExistingNode.CommandText = "SELECT CODE FROM PLANTSTRUCTURE WHERE (PARENT = ?) AND (TAG = ?) AND (CODE <> ?)"
        Me.cmdGetExistingNode.Connection = Me.OleDbConnection1
        Me.cmdGetExistingNode.Parameters.Add(New System.Data.OleDb.OleDbParameter("PARENT", System.Data.OleDb.OleDbType.[Integer], 4, "PARENT"))
        Me.cmdGetExistingNode.Parameters.Add(New System.Data.OleDb.OleDbParameter("TAG", System.Data.OleDb.OleDbType.VarWChar, 50, "TAG"))
        Me.cmdGetExistingNode.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'cmdGetExistingRootNode
        '
        Me.cmdGetExistingRootNode.CommandText = "SELECT CODE FROM PLANTSTRUCTURE WHERE (PARENT IS NULL) AND (TAG = ?) AND (CODE <> " & _
            "?)"
        Me.cmdGetExistingRootNode.Connection = Me.OleDbConnection1
        Me.cmdGetExistingRootNode.Parameters.Add(New System.Data.OleDb.OleDbParameter("TAG", System.Data.OleDb.OleDbType.VarWChar, 50, "TAG"))
        Me.cmdGetExistingRootNode.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'cmdGetPlantAccessibility
        '
        Me.cmdGetPlantAccessibility.CommandText = "SELECT DISTINCT PERSONGROUP.CODE, PERSONGROUP.NAME FROM PLANTACCESSIBILITY INNER J" & _
            "OIN PERSONGROUP ON PLANTACCESSIBILITY.PGRPCODE = PERSONGROUP.CODE WHERE (PLANTAC" & _
            "CESSIBILITY.PLANTCODE = ?) ORDER BY PERSONGROUP.NAME"
        Me.cmdGetPlantAccessibility.Connection = Me.OleDbConnection1
        Me.cmdGetPlantAccessibility.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE"))
        '
        'cmdDeletePlantAccessibility
        '
        Me.cmdDeletePlantAccessibility.CommandText = "DELETE FROM PLANTACCESSIBILITY WHERE (PLANTCODE = ?)"
        Me.cmdDeletePlantAccessibility.Connection = Me.OleDbConnection1
        Me.cmdDeletePlantAccessibility.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))
        '
        'cmdInsertAccessibility
        '
        Me.cmdInsertAccessibility.CommandText = "INSERT INTO PLANTACCESSIBILITY (PLANTCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdInsertAccessibility.Connection = Me.OleDbConnection1
        Me.cmdInsertAccessibility.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE"))
        Me.cmdInsertAccessibility.Parameters.Add(New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE"))
        '
        'cmdClearAccessibility
        '
        Me.cmdClearAccessibility.CommandText = "DELETE FROM PLANTACCESSIBILITY WHERE (PLANTCODE = ?)"
        Me.cmdClearAccessibility.Connection = Me.OleDbConnection1
        Me.cmdClearAccessibility.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))

    End Sub

    ''' <summary>
    ''' Component disposal only happens when disposing is True. On the finalizer path the base class
    ''' is still told to clean up.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Construction"
    ''' <summary>
    ''' Chaining to New() builds all the commands before DataConnection is set. Methods that read
    ''' DataConnection need this constructor, or DataConnection assigned some other way, before they
    ''' are called.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection)
        Me.New()
        Me.DataConnection = dataConnection
    End Sub

    ''' <summary>
    ''' Adding this instance to the container makes the container dispose it along with its other
    ''' components.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run here because the field commands below are Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Holds the designer's connection string. Methods that run the field commands first point them
    ''' at DataConnection's connection and transaction, so this object's string is not what they
    ''' execute against.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetPlantRoots As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPlantItems As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdDeletePlant As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetParentPath As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetUnderlyingNodes As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetExistingNode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetExistingRootNode As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Shared by GetPlantAccessibility and GetPlantAccessibilityCodes. It returns each linked
    ''' group's CODE and NAME, once per group because of DISTINCT, ordered by name.
    ''' </summary>
    Protected WithEvents cmdGetPlantAccessibility As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Same SQL as cmdClearAccessibility. DeletePlant uses this one and SavePlantAccessibility uses
    ''' the other, so changing one statement does not change the other.
    ''' </summary>
    Protected WithEvents cmdDeletePlantAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdClearAccessibility As System.Data.OleDb.OleDbCommand
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' These overloads only supply defaults. A missing parent means root nodes, a missing flag
    ''' means False, and a missing connection or transaction means DataConnection's.
    ''' </summary>
    Public Function GetItems(ByVal User As ValleRo.RenleRo.User) As ValleRo.RenleRo.PlantItem()
        Return GetItems(User, Nothing, False, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetItems(ByVal User As ValleRo.RenleRo.User, ByVal getAllData As Boolean) As ValleRo.RenleRo.PlantItem()
        Return GetItems(User, Nothing, getAllData, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function


    ''' <summary>
    ''' Runs the root query on the given connection and transaction instead of DataConnection's.
    ''' </summary>
    Public Function GetItems(ByVal User As ValleRo.RenleRo.User, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.PlantItem()
        Return GetItems(User, Nothing, False, dbConn, dbTrans)
    End Function

    Public Function GetItems(ByVal User As ValleRo.RenleRo.User, ByVal parentItem As ValleRo.RenleRo.PlantItem) As ValleRo.RenleRo.PlantItem()
        Return GetItems(User, parentItem, False, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    Public Function GetItems(ByVal User As ValleRo.RenleRo.User, ByVal parentItem As ValleRo.RenleRo.PlantItem, ByVal getAllData As Boolean) As ValleRo.RenleRo.PlantItem()
        Return GetItems(User, parentItem, getAllData, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' With parentItem Nothing it returns root nodes whatever bShowChildNodes says. With a parent
    ''' it returns that parent's children only when bShowChildNodes is True, and an empty array
    ''' otherwise. An OleDbException gives Nothing, so callers can tell a failure apart from an
    ''' empty result.
    ''' </summary>
    Public Function GetItems(ByVal User As ValleRo.RenleRo.User, ByVal parentItem As ValleRo.RenleRo.PlantItem, ByVal bShowChildNodes As Boolean, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.PlantItem()
        Dim aReturn As New System.Collections.ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbCom As System.Data.IDbCommand = Nothing

        Dim strQry As New System.Text.StringBuilder
        Try
            If parentItem Is Nothing Then
                With strQry
                    .Append("SELECT DISTINCT CODE, TAG, ISACTIVE, PATH, DESCRIPTION FROM PLANTSTRUCTURE ")
                    ' AND binds tighter than OR, so a row passes as either a root whose code one
                    ' of the user's groups is linked to, or a root with no access rows at all. The
                    ' LEFT JOIN returns a null PLANTCODE for such roots. A root linked to groups 2
                    ' and 7 joins twice, and DISTINCT folds it back to one row.
                    If Not User.Supervisor Then
                        .Append("LEFT OUTER JOIN PLANTACCESSIBILITY ON PLANTSTRUCTURE.CODE = PLANTACCESSIBILITY.PLANTCODE ")
                        .Append("WHERE (PLANTSTRUCTURE.PARENT IS NULL) AND (PLANTSTRUCTURE.CODE IN (SELECT DISTINCT PLANTCODE FROM PLANTACCESSIBILITY ")
                        .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                        .Append(User.DbCode)
                        .Append("))) OR (PLANTSTRUCTURE.PARENT IS NULL) AND (PLANTACCESSIBILITY.PLANTCODE IS NULL) ")
                    Else
                        .Append("WHERE (PLANTSTRUCTURE.PARENT IS NULL) ")
                    End If
                    .Append("ORDER BY TAG")
                End With

                ' The transaction is passed with the connection because OleDb refuses to run a
                ' command without it while the connection has a pending local transaction.
                dbCom = New OleDbCommand(strQry.ToString(), dbConn, dbTrans)
                dbReader = dbCom.ExecuteReader(CommandBehavior.SingleResult)
            Else
                With strQry
                    .Append("SELECT DISTINCT CODE, TAG, ISACTIVE, PATH, DESCRIPTION FROM PLANTSTRUCTURE ")
                    If Not User.Supervisor Then
                        ' Same two-branch rule as the root case, with PARENT = parentItem.DbCode
                        ' in place of PARENT IS NULL in both branches.
                        .Append("LEFT OUTER JOIN PLANTACCESSIBILITY ON PLANTSTRUCTURE.CODE = PLANTACCESSIBILITY.PLANTCODE WHERE (PARENT = ")
                        .Append(parentItem.DbCode)
                        .Append(") AND (PLANTSTRUCTURE.CODE IN (SELECT DISTINCT PLANTCODE FROM PLANTACCESSIBILITY WHERE PGRPCODE IN ")
                        .Append("(SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                        .Append(User.DbCode)
                        .Append("))) OR (PARENT = ")
                        .Append(parentItem.DbCode)
                        .Append(") AND (PLANTACCESSIBILITY.PLANTCODE IS NULL)")
                    Else
                        .Append("WHERE (PARENT = ")
                        .Append(parentItem.DbCode)
                        .Append(")")
                    End If
                    .Append(" ORDER BY TAG")
                End With

                ' When this is False no reader is opened, so the loop below is skipped and an
                ' empty array comes back.
                If bShowChildNodes = True Then
                    dbCom = New OleDbCommand(strQry.ToString(), dbConn, dbTrans)
                    dbReader = dbCom.ExecuteReader(CommandBehavior.SingleResult)
                End If
            End If

            If Not dbReader Is Nothing Then
                While dbReader.Read()
                    aReturn.Add(CreatePlantItemByReader(dbReader))
                End While
            End If

        Catch oleDbEx As System.Data.OleDb.OleDbException
            ' The error is only printed to the console. Returning Nothing skips the typed-array
            ' conversion, but the Finally block still closes the reader and disposes the command.
            Console.WriteLine(oleDbEx)
            Return Nothing
        Finally
            ' The reader is closed before the command is disposed, so the connection is free again
            ' for the caller's next command.
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If

            If Not dbReader Is Nothing Then
                dbReader.Dispose()
            End If

            If Not dbCom Is Nothing Then
                dbCom.Dispose()
            End If
        End Try

        ' ToArray with a Type builds an array of that element type; the CType only changes the
        ' static type to PlantItem().
        Return CType(aReturn.ToArray(GetType(ValleRo.RenleRo.PlantItem)), ValleRo.RenleRo.PlantItem())
    End Function

    ''' <summary>
    ''' Returns every visible node down to iPlantLevels dots in PATH in a single query. It includes
    ''' PARENT so callers can rebuild the tree without further queries.
    ''' </summary>
    Public Function getAllItems(ByVal User As ValleRo.RenleRo.User, ByVal iPlantLevels As Int32) As ValleRo.RenleRo.PlantItem()
        Return getAllItems(User, iPlantLevels, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function
    ''' <summary>
    ''' Access here goes through joins on PLANTACCESSIBILITY and PERSONLINK instead of subqueries. A
    ''' node linked to several groups yields several joined rows, and DISTINCT merges them. An
    ''' OleDbException gives Nothing.
    ''' </summary>
    Public Function getAllItems(ByVal User As ValleRo.RenleRo.User, ByVal iPlantLevels As Int32, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ValleRo.RenleRo.PlantItem()
        Dim aReturn As New System.Collections.ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbCom As System.Data.IDbCommand = Nothing

        Dim strQry As New System.Text.StringBuilder
        Try
            Dim strLengthOrLen As String = ""
            ' Oracle's string length function is LENGTH and SQL Server's is LEN. The name chosen
            ' here is pasted into the depth test below.
            If Helpers.IsOracle Then
                strLengthOrLen = "LENGTH"
            Else
                strLengthOrLen = "LEN"
            End If

            With strQry
                .Append("SELECT DISTINCT CODE, PARENT, TAG, ISACTIVE, PATH, DESCRIPTION ")
                .Append("FROM PLANTSTRUCTURE ")
                If Not User.Supervisor Then
                    .Append("LEFT OUTER JOIN PLANTACCESSIBILITY ON PLANTSTRUCTURE.CODE = PLANTACCESSIBILITY.PLANTCODE ")
                    .Append("LEFT OUTER JOIN PERSONLINK ON PLANTACCESSIBILITY.PGRPCODE = PERSONLINK.PGRPCODE ")
                    ' The parentheses around the OR make the depth test appended next apply to
                    ' both branches. The branches are: one of the person's groups is linked, or
                    ' the node has no access rows.
                    .Append("WHERE ((PERSONLINK.PERSONCODE = " & User.DbCode.ToString & ") OR (PLANTACCESSIBILITY.PLANTCODE IS NULL)) ")
                    .Append("AND ")
                Else
                    .Append("WHERE ")
                End If

                ' Depth is counted as the number of dots in PATH, found by comparing its length
                ' with and without them. For PATH "1.4.9": 5 minus 3 gives 2 dots, so the row
                ' passes when iPlantLevels is 2 or more, and a root with no dot passes at 0.
                .Append(" (" & strLengthOrLen & "(PATH) - " & strLengthOrLen & "(REPLACE(PATH, '.', '')) <= " & iPlantLevels.ToString & ") ")
                .Append(" ORDER BY TAG")
            End With

            dbCom = New OleDbCommand(strQry.ToString(), dbConn, dbTrans)
            dbReader = dbCom.ExecuteReader(CommandBehavior.SingleResult)

            If Not dbReader Is Nothing Then
                While dbReader.Read()
                    aReturn.Add(CreatePlantItemByReader(dbReader))
                End While
            End If

        Catch oleDbEx As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbEx)
            Return Nothing
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If

            If Not dbReader Is Nothing Then
                dbReader.Dispose()
            End If

            If Not dbCom Is Nothing Then
                dbCom.Dispose()
            End If
        End Try

        Return CType(aReturn.ToArray(GetType(ValleRo.RenleRo.PlantItem)), ValleRo.RenleRo.PlantItem())
    End Function

    ''' <summary>
    ''' Expects TAG, PATH, CODE, DESCRIPTION and ISACTIVE in the current row. PARENT is optional:
    ''' only getAllItems selects it, so items from GetItems keep their default ParentCode.
    ''' </summary>
    Private Function CreatePlantItemByReader(ByRef dbReader As System.Data.IDataReader) As ValleRo.RenleRo.PlantItem
        Dim aReturn As New ValleRo.RenleRo.PlantItem _
                                (dbReader.Item("TAG").ToString(), _
                                dbReader.Item("PATH").ToString(), _
                                CInt(dbReader.Item("CODE")))

        aReturn.Tip = dbReader.Item("DESCRIPTION").ToString()

        ' HasColumnAndValue checks the column by name before it is indexed, because reading a
        ' column missing from the SELECT would throw.
        If HasColumnAndValue(dbReader, "PARENT") AndAlso Not IsDBNull(dbReader.Item("PARENT")) Then
            aReturn.ParentCode = CInt(dbReader.Item("PARENT"))
        End If

        ' A null ISACTIVE counts as active. Only an explicit false switches the item to the
        ' inactive image.
        If Not IsDBNull(dbReader.Item("ISACTIVE")) AndAlso Not CBool(dbReader.Item("ISACTIVE")) Then
            aReturn.SetVisibleType(ValleRo.RenleRo.ImageIndexes.INACTIVE_NODE)
        End If
        Return aReturn
    End Function

    ''' <summary>
    ''' Matches the column name with a case-sensitive Equals and returns False both when the column
    ''' is absent and when its value is DBNull. It reads the value, so the reader must be positioned
    ''' on a row. Example: a GetItems row has no PARENT column, so the loop ends without a match and
    ''' the result is False.
    ''' </summary>
    Protected Function HasColumnAndValue(ByRef reader As System.Data.IDataReader, ByVal columnName As String) As Boolean
        Dim bHasColumn As Boolean
        ' Loop through all fields returned.
        For i As Int32 = 0 To reader.FieldCount - 1
            If reader.GetName(i).Equals(columnName) Then
                bHasColumn = Not IsDBNull(reader.Item(columnName))
                Exit For
            End If
        Next
        Return bHasColumn
    End Function

    ''' <summary>
    ''' Returns the node and its descendants that the user may see, meaning every row whose PATH
    ''' starts with plantItem.Path, an exact match included. Results are ordered by CODE descending
    ''' and carry only TAG, PATH and CODE. It always uses DataConnection, and an OleDbException
    ''' gives Nothing.
    ''' </summary>
    Public Function GetUnderlyingNodes(ByVal User As ValleRo.RenleRo.User, ByVal plantItem As ValleRo.RenleRo.PlantItem) As ValleRo.RenleRo.PlantItem()
        Dim aReturn As New System.Collections.ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbCom As System.Data.IDbCommand = Nothing
        Dim strQry As New System.Text.StringBuilder
        Try
            With strQry
                .Append("SELECT DISTINCT CODE, TAG, PATH FROM PLANTSTRUCTURE  ")
                If Not User.Supervisor Then
                    .Append("LEFT OUTER JOIN PLANTACCESSIBILITY ON PLANTSTRUCTURE.CODE = PLANTACCESSIBILITY.PLANTCODE ")
                    .Append("WHERE (PLANTSTRUCTURE.PATH LIKE '")
                    ' The trailing % turns the LIKE into a prefix match on the stored PATH.
                    .Append(DuplicateApostrophe(plantItem.Path) + "%")
                    .Append("') AND (PLANTSTRUCTURE.CODE IN (SELECT DISTINCT PLANTCODE FROM PLANTACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(User.DbCode)
                    ' Second branch of the same AND-over-OR rule used in GetItems: matching rows
                    ' with no access entries are visible to everyone.
                    .Append("))) OR (PLANTSTRUCTURE.PATH LIKE '")
                    .Append(DuplicateApostrophe(plantItem.Path) + "%")
                    .Append("') AND (PLANTACCESSIBILITY.PLANTCODE IS NULL) ")
                Else
                    .Append("WHERE (PATH LIKE '")
                    .Append(DuplicateApostrophe(plantItem.Path) + "%")
                    .Append("') ")
                End If
                .Append("ORDER BY CODE DESC")
            End With

            dbCom = New OleDbCommand(strQry.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
            dbReader = dbCom.ExecuteReader(CommandBehavior.SingleResult)

            While dbReader.Read()
                aReturn.Add(New ValleRo.RenleRo.PlantItem _
                                (dbReader.Item("TAG").ToString(), _
                                dbReader.Item("PATH").ToString(), _
                                CInt(dbReader.Item("CODE"))))
            End While

        Catch oleDbEx As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbEx)
            Return Nothing
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If

            If Not dbCom Is Nothing Then
                dbCom.Dispose()
            End If
        End Try

        Return CType(aReturn.ToArray(GetType(ValleRo.RenleRo.PlantItem)), ValleRo.RenleRo.PlantItem())

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the group names linked to plantCode. The separator is empty
    ''' before the first name and ", " afterwards, so rows A, B, C give "A, B, C". An OleDbException
    ''' gives "", the same as no groups at all.
    ''' </summary>
    Public Function GetPlantAccessibility _
    (ByVal plantCode As Integer, _
     ByVal User As ValleRo.RenleRo.User, _
     ByVal bOnlySiteGroups As Boolean) As String
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbComm As System.Data.IDbCommand = Nothing
        Dim sReturn As String = ""
        Dim sSeparator As String = ""

        Try
            If bOnlySiteGroups AndAlso Not User.Supervisor Then
                ' For a non-supervisor who wants site groups only, the query text comes from
                ' DbhUser.BuildSiteAccessibilityQuery. Its result must include a NAME column,
                ' because the loop below reads it.
                dbComm = New OleDbCommand(DbhUser.BuildSiteAccessibilityQuery("PLANTACCESSIBILITY", "PLANTCODE", plantCode, User), DataConnection.DbConnection, DataConnection.DbTransaction)
                dbReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
            Else
                ' The shared command is repointed on every call, so it follows whatever connection
                ' and transaction DataConnection holds right now.
                cmdGetPlantAccessibility.Connection = DataConnection.DbConnection
                cmdGetPlantAccessibility.Transaction = DataConnection.DbTransaction
                cmdGetPlantAccessibility.Parameters("PLANTCODE").Value = plantCode
                dbReader = cmdGetPlantAccessibility.ExecuteReader(CommandBehavior.SingleResult)
            End If

            While dbReader.Read()
                sReturn = sReturn & sSeparator & dbReader.Item("NAME").ToString()
                sSeparator = ", "
            End While
        Catch oleDbExc As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbExc)
            Return ""
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If
            If Not dbComm Is Nothing Then
                dbComm.Dispose()
            End If
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' Runs the same query as GetPlantAccessibility but collects the group CODEs as Integers. The
    ''' command is a field that gets reused, so only the reader is closed. An OleDbException gives
    ''' Nothing, not an empty list.
    ''' </summary>
    Public Function GetPlantAccessibilityCodes(ByVal plantCode As Integer) As System.Collections.ArrayList
        Dim dbReader As System.Data.IDataReader = Nothing
        Dim alReturn As New System.Collections.ArrayList
        Try
            cmdGetPlantAccessibility.Connection = DataConnection.DbConnection
            cmdGetPlantAccessibility.Transaction = DataConnection.DbTransaction
            cmdGetPlantAccessibility.Parameters("PLANTCODE").Value = plantCode
            dbReader = cmdGetPlantAccessibility.ExecuteReader(CommandBehavior.SingleResult)

            While dbReader.Read()
                alReturn.Add(CInt(dbReader.Item("CODE")))
            End While

        Catch oleDbExc As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbExc)
            Return Nothing
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If
        End Try
        Return alReturn
    End Function


    ''' <summary>
    ''' Supervisors return True without touching the database. Otherwise the plant is permitted when
    ''' it exists and either one of the user's groups is linked to it or it has no access rows. An
    ''' unknown plantCode or an OleDbException gives False.
    ''' </summary>
    Public Function IsPermittedPlant(ByVal user As ValleRo.RenleRo.User, ByVal plantCode As Integer) As Boolean
        If user.Supervisor Then Return True

        Dim dbReader As System.Data.IDataReader = Nothing
        Dim dbComm As System.Data.IDbCommand = Nothing
        Dim strQry As New System.Text.StringBuilder

        Try
            With strQry
                ' The RIGHT OUTER JOIN keeps the plant row even without access entries, so a null
                ' PGRPCODE is what the second OR branch matches.
                .Append("SELECT DISTINCT PLANTSTRUCTURE.CODE FROM PLANTACCESSIBILITY RIGHT OUTER JOIN ")
                .Append("PLANTSTRUCTURE ON PLANTACCESSIBILITY.PLANTCODE = PLANTSTRUCTURE.CODE ")
                .Append("WHERE (PLANTACCESSIBILITY.PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(user.DbCode)
                .Append(")) AND (PLANTSTRUCTURE.CODE = ")
                .Append(plantCode)
                .Append(") OR (PLANTACCESSIBILITY.PGRPCODE IS NULL) AND (PLANTSTRUCTURE.CODE = ")
                .Append(plantCode)
                .Append(")")
            End With

            dbComm = New OleDbCommand(strQry.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
            dbReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)

            ' Only whether a first row exists matters; Return inside Try still runs the Finally
            ' cleanup.
            If dbReader.Read() Then
                Return True
            Else
                Return False
            End If

        Catch oleDbEx As System.Data.OleDb.OleDbException
            Console.WriteLine(oleDbEx)
            Return False
        Finally
            If Not dbReader Is Nothing Then
                dbReader.Close()
            End If

            If Not dbComm Is Nothing Then
                dbComm.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replaces the group links of plantCode with the codes in al, and with bSiteGroupEnabled it
    ''' also keeps the user's hidden groups. All statements run in DataConnection's transaction. A
    ''' code listed twice in al is inserted twice. The user is read only when bSiteGroupEnabled is
    ''' True.
    ''' </summary>
    Public Sub SavePlantAccessibility _
    (ByVal al As System.Collections.ArrayList, ByVal bSiteGroupEnabled As Boolean, _
    ByVal plantCode As Integer, ByVal user As ValleRo.RenleRo.User)

        Dim iPgrpCode As Integer

        Try
            Dim aUserHiddenGroups() As ValleRo.RenleRo.UserGroup = Nothing

            ' The hidden groups are fetched before the clear, while the existing
            ' PLANTACCESSIBILITY rows for plantCode are still there to be found.
            If bSiteGroupEnabled Then
                aUserHiddenGroups = DbhUser.GetHiddenUsersGroupsInUse _
                    ("PLANTACCESSIBILITY", "PLANTCODE", plantCode, user, DataConnection)
            End If

            cmdClearAccessibility.Connection = DataConnection.DbConnection
            cmdClearAccessibility.Transaction = DataConnection.DbTransaction
            cmdClearAccessibility.Parameters("PLANTCODE").Value = plantCode
            cmdClearAccessibility.ExecuteNonQuery()

            If al.Count > 0 Then
                ' Each element of al is converted to Integer by the loop variable, so the list
                ' must hold values that convert to Integer.
                For Each iPgrpCode In al
                    cmdInsertAccessibility.Connection = DataConnection.DbConnection
                    cmdInsertAccessibility.Transaction = DataConnection.DbTransaction
                    cmdInsertAccessibility.Parameters("PLANTCODE").Value = plantCode
                    cmdInsertAccessibility.Parameters("PGRPCODE").Value = iPgrpCode
                    cmdInsertAccessibility.ExecuteNonQuery()
                Next
            End If

            If bSiteGroupEnabled AndAlso Not aUserHiddenGroups Is Nothing Then
                'Return the same user site groups for this parent, for each of the
                ' other inactive sites for user.
                For Each ugroup As ValleRo.RenleRo.UserGroup In aUserHiddenGroups
                    ' A hidden group already in al was inserted above and is skipped here.
                    ' Example: al {3, 8} with hidden groups {8, 12} inserts 3 and 8 first and then
                    ' only 12.
                    Dim bUpdate As Boolean = True
                    If al.Count > 0 Then
                        For Each code As Integer In al
                            If code = ugroup.DbCode Then
                                bUpdate = False
                            End If
                        Next
                    End If

                    If bUpdate Then
                        cmdInsertAccessibility.Connection = DataConnection.DbConnection
                        cmdInsertAccessibility.Transaction = DataConnection.DbTransaction
                        cmdInsertAccessibility.Parameters("PLANTCODE").Value = plantCode
                        cmdInsertAccessibility.Parameters("PGRPCODE").Value = ugroup.DbCode
                        cmdInsertAccessibility.ExecuteNonQuery()
                    End If
                Next
            End If
        Catch oleDbEx As System.Data.OleDb.OleDbException
            ' The exception is written to the console and rethrown. Rows already
            ' cleared stay cleared unless the caller's transaction is rolled back.
            Console.WriteLine(oleDbEx)
            ' Throw without an argument rethrows the original exception with its stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the node's access rows, the node row itself and its document links, in that order,
    ''' and returns True on success. Rows under the node are not removed here. On an OleDbException
    ''' it puts the saved access rows back and returns False. An exception raised by that restore,
    ''' or any other exception type, reaches the caller.
    ''' </summary>
    Public Function DeletePlant(ByVal plantItemToDelete As ValleRo.RenleRo.PlantItem) As Boolean
        Dim bReturnCode As Boolean = False

        Dim alOldAccessibilityList As System.Collections.ArrayList = Nothing
        Try
            'guardem el que estava per si cal tornar-ho a fer
            alOldAccessibilityList = GetPlantAccessibilityCodes(plantItemToDelete.DbCode)

            ' The access rows go first, before the node row they point to is deleted.
            cmdDeletePlantAccessibility.Connection = DataConnection.DbConnection
            cmdDeletePlantAccessibility.Transaction = DataConnection.DbTransaction
            cmdDeletePlantAccessibility.Parameters("PLANTCODE").Value = plantItemToDelete.DbCode
            cmdDeletePlantAccessibility.ExecuteNonQuery()

            cmdDeletePlant.Connection = DataConnection.DbConnection
            cmdDeletePlant.Transaction = DataConnection.DbTransaction
            cmdDeletePlant.Parameters("CODE").Value = plantItemToDelete.DbCode
            cmdDeletePlant.ExecuteNonQuery()

            If Not plantItemToDelete Is Nothing Then
                ' Document links are removed through DbhDocumentLink, using the node code, a fixed
                ' numeric argument and the same DataConnection.
                DbhDocumentLink.DeleteAllDocumentsForParent _
                    (plantItemToDelete.DbCode, 13, DataConnection)
            End If

            bReturnCode = True 'operació correcta
        Catch oleDbEx As System.Data.OleDb.OleDbException
            If Not alOldAccessibilityList Is Nothing Then
                ' Site groups are turned off for the restore, so the Nothing user is never read
                ' inside SavePlantAccessibility.
                SavePlantAccessibility _
                    (alOldAccessibilityList, False, plantItemToDelete.DbCode, Nothing)
            End If
        End Try

        Return bReturnCode
    End Function

    ''' <summary>
    ''' The self-join returns the PATH of the row whose CODE is the node's PARENT. ExecuteScalar
    ''' gives Nothing for a root or an unknown code. Returning its Object result as String depends
    ''' on implicit conversion, which compiles only with Option Strict off.
    ''' </summary>
    Public Function GetParentPathForPlant(ByVal plantCode As Integer) As String
        cmdGetParentPath.Connection = DataConnection.DbConnection
        cmdGetParentPath.Transaction = DataConnection.DbTransaction
        cmdGetParentPath.Parameters("CODE").Value = plantCode
        Return cmdGetParentPath.ExecuteScalar()
    End Function

    ''' <summary>
    ''' Returns the node's TAG looked up by CODE through DbhGeneral. It uses the dataConnection
    ''' argument, not this instance's DataConnection.
    ''' </summary>
    Public Function ObjectKeyFieldValue _
    (ByVal plantobj As ValleRo.RenleRo.PlantItem, _
     ByVal dataConnection As ValleRo.IDataConnection) As String
        Return DbhGeneral.GetValueWhereX _
            (plantobj.DbCode, "TAG", "PLANTSTRUCTURE", "CODE", _
            dataConnection)
    End Function

    ''' <summary>
    ''' Sets ISACTIVE for a whole branch in three statements: the plant nodes, then their positions,
    ''' then the procedures of those positions' functions. All three run in DataConnection's
    ''' transaction. A Nothing Path does nothing.
    ''' </summary>
    Public Sub UpdateActivation(ByVal bActive As Boolean, ByVal Plantitem As ValleRo.RenleRo.PlantItem)
        Dim dbCommand As System.Data.IDbCommand = Nothing
        Try
            Dim sQry As New System.Text.StringBuilder
            If Not Plantitem.Path Is Nothing Then
                'PLANTSTRUCTURE
                With sQry
                    .Append("UPDATE PLANTSTRUCTURE SET ISACTIVE = ")
                    If bActive Then
                        .Append("1")
                    Else
                        .Append("0")
                    End If
                    ' The prefix LIKE covers the node itself and every descendant whose PATH
                    ' starts with its PATH.
                    .Append(" WHERE PATH LIKE '")
                    .Append(DuplicateApostrophe(Plantitem.Path))
                    .Append("%'")
                End With

                dbCommand = New OleDbCommand(sQry.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)

                dbCommand.ExecuteNonQuery()

                'POSICIONS infERIORS
                sQry.Length = 0
                With sQry
                    ' Positions are chosen through the branch's plant codes, using the same prefix
                    ' match as the node update above.
                    .Append("UPDATE POSITION SET ISACTIVE = ")
                    If bActive Then
                        .Append("1")
                    Else
                        .Append("0")
                    End If
                    .Append(" WHERE PLANTCODE IN (SELECT PLANTSTRUCTURE.CODE FROM PLANTSTRUCTURE WHERE PLANTSTRUCTURE.PATH LIKE '")
                    .Append(DuplicateApostrophe(Plantitem.Path))
                    .Append("%')")
                End With

                dbCommand = New OleDbCommand(sQry.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
                dbCommand.ExecuteNonQuery()

                'i els seus PROCEDIMENTS
                sQry.Length = 0
                With sQry
                    ' The procedures are reached through FUNC rows whose POSCODE belongs to a
                    ' position in the branch. The nested subqueries repeat the same PATH prefix at
                    ' the innermost level.
                    .Append("UPDATE CALPROCEDURE SET ISACTIVE = ")
                    If bActive Then
                        .Append("1")
                    Else
                        .Append("0")
                    End If
                    .Append(" WHERE (FUNCCODE IN (SELECT CALPROCEDURE.FUNCCODE FROM FUNC ")
                    .Append("INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (FUNC.POSCODE ")
                    .Append("IN (SELECT POSITION.POSCODE FROM POSITION INNER JOIN FUNC ON ")
                    .Append("FUNC.POSCODE = POSITION.POSCODE WHERE PLANTCODE IN ")
                    .Append("(SELECT PLANTSTRUCTURE.CODE FROM PLANTSTRUCTURE WHERE PLANTSTRUCTURE.PATH LIKE '")
                    .Append(DuplicateApostrophe(Plantitem.Path))
                    .Append("%')))))")
                End With

                dbCommand = New OleDbCommand(sQry.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
                dbCommand.ExecuteNonQuery()
            End If
        Catch oleDbEx As System.Data.OleDb.OleDbException
            ' The OleDbException is wrapped in the library's invalid-operation exception.
            ' Statements that already ran are undone only if the caller rolls back its
            ' transaction.
            Throw New ValleRo.BxInvalidOperationExeption(oleDbEx)
        Finally
            If Not dbCommand Is Nothing Then dbCommand.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Counts the positions on every node whose PATH starts with plantItem.Path, in one query, and
    ''' returns True when the count is not zero.
    ''' </summary>
    Public Function AreTherePositionsUnderPlantNode(ByVal plantItem As ValleRo.RenleRo.PlantItem _
                                                   ) As Boolean
        If plantItem Is Nothing Then Throw New System.NullReferenceException("plantItem cannot be null.")

        Dim sbSqlPositionsInBranch As New System.Text.StringBuilder
        'All positions from all nodes in branch
        sbSqlPositionsInBranch.Append("SELECT COUNT(POSITION.POSCODE) FROM POSITION WHERE PLANTCODE IN ")
        sbSqlPositionsInBranch.Append("(SELECT PLANTSTRUCTURE.CODE FROM PLANTSTRUCTURE WHERE PLANTSTRUCTURE.PATH LIKE '")
        sbSqlPositionsInBranch.Append(DuplicateApostrophe(plantItem.Path))
        sbSqlPositionsInBranch.Append("%')")

        Dim qCmd As System.Data.IDbCommand = New OleDbCommand(sbSqlPositionsInBranch.ToString _
                (), DataConnection.DbConnection, DataConnection.DbTransaction)
        ' COUNT returns a single row even when nothing matches, so value is normally 0 in that
        ' case, not Nothing.
        Dim value As Object = qCmd.ExecuteScalar()

        If Not value Is Nothing AndAlso CInt(value) <> 0 Then
            Return True 'Hi ha ubicacions a la branca
        End If
        Return False
    End Function

    ''' <summary>
    ''' CODE &lt;&gt; plantCode leaves the node itself out, so saving a node again under its own
    ''' tag is not a clash. Any exception, including a Nothing parent, reaches the caller.
    ''' </summary>
    Public Function IsExistingNode(ByVal parent As Object, ByVal plantCode As Integer, ByVal tag As String) As Boolean
        Dim bExists As Boolean = False
        Dim oResult As Object = Nothing

        Try
            ' The parent is tested through its string form. DBNull.Value turns into an empty
            ' string and so takes the root query, while a code such as 42 gives "42" and a sibling
            ' search under PARENT 42.
            If parent.ToString.Length > 0 Then
                cmdGetExistingNode.Connection = DataConnection.DbConnection
                cmdGetExistingNode.Transaction = DataConnection.DbTransaction
                cmdGetExistingNode.Parameters("PARENT").Value = parent
                cmdGetExistingNode.Parameters("CODE").Value = plantCode
                cmdGetExistingNode.Parameters("TAG").Value = tag

                oResult = cmdGetExistingNode.ExecuteScalar()
            Else
                cmdGetExistingRootNode.Connection = DataConnection.DbConnection
                cmdGetExistingRootNode.Transaction = DataConnection.DbTransaction
                cmdGetExistingRootNode.Parameters("CODE").Value = plantCode
                cmdGetExistingRootNode.Parameters("TAG").Value = tag

                oResult = cmdGetExistingRootNode.ExecuteScalar()
            End If

            ' ExecuteScalar gives Nothing when no sibling row is found. DBNull is checked as well
            ' so that a null CODE value does not count as a clash.
            If Not oResult Is Nothing AndAlso Not oResult Is DBNull.Value Then
                bExists = True 'hi ha un germà amb el mateix nom
            End If
        Catch ex As Exception
            Throw
        End Try

        Return bExists
    End Function
#End Region

End Class
