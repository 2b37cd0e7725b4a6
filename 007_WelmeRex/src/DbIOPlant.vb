' Reads and writes rows of a PLANTSTRUCTURE table that holds a tree of nodes, using prepared OleDb
' commands. Before each command runs, it is bound to the connection and transaction the caller
' passes in. Each node's PATH column holds the dotted chain of codes from the root down to that
' node, for example "3.17.42.". The helpers convert between that chain, a separator-joined list of
' TAGs, and a single node code. AddPlantNodeToDatabase builds on the others: it resolves the
' parent from its tag path, inserts the row, takes the newest code via MAX(CODE), writes PATH and
' copies the parent's access groups. The command objects and their parameter values are shared
' fields that every call changes, so calls on one instance must not overlap.
Imports System.ComponentModel
Imports ValtaRa
Imports ValleRo
Imports PrivoTia
Imports AldeNex
Imports BwDbCache
Imports TalbedexLang.MultiLangSupport

Public Class DbIOPlant
    Inherits Component

#Region " Component Designer generated code "

    ''' <summary>
    ''' Adding itself to the container lets the container dispose this component along with its
    ''' other members.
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
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The child components are released only on an explicit Dispose, not when called from a
        ' finalizer.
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
    ''' These commands act as templates whose parameters use positional "?" markers. Each public
    ''' method replaces their Connection and Transaction with the caller's before executing, so the
    ''' connection set in InitializeComponent is not the one used at run time.
    ''' </summary>
    Protected WithEvents cmdGetPlantData As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetAllPlantTag As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPathForPlant As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetRecursiveNodeForFriendlyPath As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetRootForFriendlyPath As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddPlantNode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLastPlantCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdatePath As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPlantDescription As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdatePlantNode As System.Data.OleDb.OleDbCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdGetPlantData = New System.Data.OleDb.OleDbCommand
        Me.cmdGetAllPlantTag = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPathForPlant = New System.Data.OleDb.OleDbCommand
        Me.cmdGetRecursiveNodeForFriendlyPath = New System.Data.OleDb.OleDbCommand
        Me.cmdGetRootForFriendlyPath = New System.Data.OleDb.OleDbCommand
        Me.cmdAddPlantNode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLastPlantCode = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdatePath = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPlantDescription = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdatePlantNode = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\SQLEXPRESS;Us" & _
            "er ID=sa;Initial Catalog=ELVILIX_Database"
        '
        'cmdGetPlantData
        '
        Me.cmdGetPlantData.CommandText = "SELECT  ISACTIVE,  DESCRIPTION FROM PLANTSTRUCTURE WHERE (CODE = ?)"
        Me.cmdGetPlantData.Connection = Me.OleDbConnection1
        Me.cmdGetPlantData.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetPathForPlant
        '
        Me.cmdGetPathForPlant.CommandText = "SELECT PATH FROM PLANTSTRUCTURE WHERE (CODE = ?)"
        Me.cmdGetPathForPlant.Connection = Me.OleDbConnection1
        Me.cmdGetPathForPlant.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdGetRecursiveNodeForFriendlyPath
        '
        Me.cmdGetRecursiveNodeForFriendlyPath.CommandText = "SELECT CODE, PATH FROM PLANTSTRUCTURE WHERE (TAG = ?) AND (PARENT = ?)"
        Me.cmdGetRecursiveNodeForFriendlyPath.Connection = Me.OleDbConnection1
        Me.cmdGetRecursiveNodeForFriendlyPath.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TAG", System.Data.OleDb.OleDbType.VarWChar, 50, "TAG"), New System.Data.OleDb.OleDbParameter("PARENT", System.Data.OleDb.OleDbType.[Integer], 4, "PARENT")})
        '
        'cmdGetRootForFriendlyPath
        '
        Me.cmdGetRootForFriendlyPath.CommandText = "SELECT CODE, PATH FROM PLANTSTRUCTURE WHERE (PARENT IS NULL) AND (TAG = ?)"
        Me.cmdGetRootForFriendlyPath.Connection = Me.OleDbConnection1
        Me.cmdGetRootForFriendlyPath.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TAG", System.Data.OleDb.OleDbType.VarWChar, 50, "TAG")})
        '
        'cmdAddPlantNode
        '
        Me.cmdAddPlantNode.CommandText = "INSERT INTO PLANTSTRUCTURE (TAG, DESCRIPTION, PARENT, ISACTIVE) VALUES (?, ?, ?," & _
            " ?)"
        Me.cmdAddPlantNode.Connection = Me.OleDbConnection1
        Me.cmdAddPlantNode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TAG", System.Data.OleDb.OleDbType.VarWChar, 50, "TAG"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 100, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("PARENT", System.Data.OleDb.OleDbType.[Integer], 4, "PARENT"), New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE")})
        '
        'cmdGetLastPlantCode
        '
        Me.cmdGetLastPlantCode.CommandText = "SELECT MAX(CODE) AS Expr1 FROM PLANTSTRUCTURE"
        Me.cmdGetLastPlantCode.Connection = Me.OleDbConnection1
        '
        'cmdUpdatePath
        '
        Me.cmdUpdatePath.CommandText = "UPDATE PLANTSTRUCTURE SET PATH = ? WHERE (CODE = ?)"
        Me.cmdUpdatePath.Connection = Me.OleDbConnection1
        Me.cmdUpdatePath.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PATH", System.Data.OleDb.OleDbType.VarWChar, 255, "PATH"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetPlantDescription
        '
        Me.cmdGetPlantDescription.CommandText = "SELECT DESCRIPTION FROM PLANTSTRUCTURE WHERE (CODE = ?)"
        Me.cmdGetPlantDescription.Connection = Me.OleDbConnection1
        Me.cmdGetPlantDescription.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdUpdatePlantNode
        '
        Me.cmdUpdatePlantNode.CommandText = "UPDATE PLANTSTRUCTURE SET DESCRIPTION = ?, ISACTIVE = ? WHERE (CODE = ?)"
        Me.cmdUpdatePlantNode.Connection = Me.OleDbConnection1
        Me.cmdUpdatePlantNode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 100, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})

    End Sub

#End Region

#Region "Helpers"


    ''' <summary>
    ''' Turns a node's PATH into its chain of TAGs, from root to node, with each tag followed by
    ''' sSeparator. PATH "3.17.42." splits into "3", "17", "42" and "". The trailing empty piece is
    ''' dropped, so one query with three OR'd codes runs, and with "/" the result is
    ''' "Site/Line/Pump/". Returns "" when no row matches or PATH is NULL.
    ''' </summary>
    Public Function GetFriendlyPathForPlant(ByVal plantCode As Int32, ByVal sSeparator As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String
        cmdGetPathForPlant.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetPathForPlant.Transaction = CType(transaction, OleDb.OleDbTransaction)
        cmdGetPathForPlant.Parameters("CODE").Value = plantCode
        Dim result As Object = cmdGetPathForPlant.ExecuteScalar
        If Not result Is Nothing AndAlso Not result Is System.DBNull.Value Then
            Dim sb As New Text.StringBuilder
            Dim plantCodes() As String = result.ToString.Split(New Char() {"."c})
            Dim i As Int32
            Dim j As Int32 = 0
            Dim plantCode_ As String
            Dim sql_sb As New Text.StringBuilder
            Dim codeValues As New List(Of String)
            Dim ds_Plant As DataSet
            Dim da As OleDb.OleDbDataAdapter
            With sql_sb
                .Append("SELECT TAG, CODE FROM PLANTSTRUCTURE ")
                For j = 0 To plantCodes.Length - 1
                    ' The first piece is always added, so the WHERE clause always has at least one
                    ' condition.
                    If j = 0 Then
                        .Append("WHERE CODE = ? ")
                        codeValues.Add(plantCodes(j))
                    Else
                        If Not plantCodes(j) = "" Then
                            .Append("OR CODE = ? ")
                            codeValues.Add(plantCodes(j))
                        End If
                    End If
                Next
            End With

            ds_Plant = New DataSet

            da = New OleDb.OleDbDataAdapter(sql_sb.ToString(), CType(connection, OleDb.OleDbConnection))
            da.SelectCommand.Transaction = CType(transaction, OleDb.OleDbTransaction)
            ' OleDb binds "?" markers by position, so the values must be added in the same order
            ' as the conditions were appended. The parameter names do not matter.
            For Each codeValue As String In codeValues
                da.SelectCommand.Parameters.AddWithValue("CODE", codeValue)
            Next
            da.Fill(ds_Plant)
            da.Dispose()

            ' Looping over the path pieces rather than the returned rows keeps the output in
            ' root-to-leaf order, whatever row order Fill produces. Comparing through CDbl lets a
            ' piece such as "017" match code 17.
            For Each plantCode_ In plantCodes
                If Len(plantCode_) > 0 AndAlso IsNumeric(plantCode_) Then
                    For i = 0 To ds_Plant.Tables(0).Rows.Count - 1
                        If CDbl(ds_Plant.Tables(0).Rows(i).Item("CODE").ToString) = CDbl(plantCode_) Then
                            sb.Append(ds_Plant.Tables(0).Rows(i).Item("TAG").ToString)
                            sb.Append(sSeparator)
                        End If
                    Next
                End If
            Next
            GetFriendlyPathForPlant = sb.ToString
        Else
            GetFriendlyPathForPlant = ""
        End If
    End Function

    ''' <summary>
    ''' Same walk over PATH as GetFriendlyPathForPlant, but it runs one description query per code.
    ''' A missing or NULL description appends nothing, yet its separator is still added, so the
    ''' number of segments always equals the path depth.
    ''' </summary>
    Public Function GetFriendlyDescriptionForPlant(ByVal plantCode As Int32, ByVal sSeparator As String, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As String
        cmdGetPathForPlant.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetPathForPlant.Transaction = CType(transaction, OleDb.OleDbTransaction)
        cmdGetPathForPlant.Parameters("CODE").Value = plantCode
        Dim result As Object = cmdGetPathForPlant.ExecuteScalar
        If Not result Is Nothing AndAlso Not result Is System.DBNull.Value Then
            Dim sb As New Text.StringBuilder
            Dim plantCodes() As String = result.ToString.Split(New Char() {"."c})
            Dim plantCode_ As String
            cmdGetPlantDescription.Connection = CType(connection, OleDb.OleDbConnection)
            cmdGetPlantDescription.Transaction = CType(transaction, OleDb.OleDbTransaction)
            For Each plantCode_ In plantCodes
                If Len(plantCode_) > 0 AndAlso IsNumeric(plantCode_) Then
                    cmdGetPlantDescription.Parameters("CODE").Value = CInt(plantCode_)

                    sb.Append(cmdGetPlantDescription.ExecuteScalar)
                    sb.Append(sSeparator)
                End If
            Next
            GetFriendlyDescriptionForPlant = sb.ToString
        Else
            GetFriendlyDescriptionForPlant = ""
        End If
    End Function

    ''' <summary>
    ''' Resolves a separator-joined tag path to a node code. The first tag must match a row with
    ''' NULL PARENT, and each later non-empty tag is looked up among the children of the last node
    ''' found. "Site/Line/Pump/" returns Pump's code, because the trailing empty tag is skipped. The
    ''' result is 0 when the root is not found or when the final non-empty tag has no match.
    ''' </summary>
    Public Function GetPlantCodeForFriendlyPath(ByVal sFriendlyPath As String, ByVal sSeparator As Char, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Int32
        Dim dr As IDataReader
        Dim last As Int32
        Dim current As Int32 = 0
        Dim tags() As String = sFriendlyPath.ToString.Split(sSeparator)
        Dim sPath_Previous As String
        Dim sTAG As String
        Dim i As Int32

        cmdGetRootForFriendlyPath.Connection = CType(connection, OleDb.OleDbConnection)
        cmdGetRootForFriendlyPath.Transaction = CType(transaction, OleDb.OleDbTransaction)


        cmdGetRootForFriendlyPath.Parameters("TAG").Value = tags(0)
        sPath_Previous = Nothing
        dr = cmdGetRootForFriendlyPath.ExecuteReader(CommandBehavior.SingleResult)

        If dr.Read Then
            current = CType(dr("CODE"), Int32)
            sPath_Previous = dr("PATH").ToString
            last = current
        End If
        dr.Close()

        ' sPath_Previous stays Nothing only when no root row matched, so the descent runs only
        ' after a root is found. A path with a single tag returns the root's code.
        If Not sPath_Previous Is Nothing AndAlso Not sPath_Previous Is System.DBNull.Value Then
            cmdGetRecursiveNodeForFriendlyPath.Connection = CType(connection, OleDb.OleDbConnection)
            cmdGetRecursiveNodeForFriendlyPath.Transaction = CType(transaction, OleDb.OleDbTransaction)
            If tags.Length > 1 Then
                i = 0
                For Each sTAG In tags
                    ' Index 0 is the root, which is already resolved. Empty tags left by doubled
                    ' or trailing separators are skipped.
                    If i > 0 And Len(sTAG) > 0 Then
                        ' Resetting to 0 makes an unmatched tag yield 0 unless a later tag
                        ' matches. When a tag is unmatched, last keeps the previous node, so the
                        ' next tag is searched under that node.
                        current = 0
                        cmdGetRecursiveNodeForFriendlyPath.Parameters("TAG").Value = sTAG
                        cmdGetRecursiveNodeForFriendlyPath.Parameters("PARENT").Value = last
                        dr = cmdGetRecursiveNodeForFriendlyPath.ExecuteReader(CommandBehavior.SingleResult)
                        If dr.Read Then
                            current = CType(dr("CODE"), Int32)
                            sPath_Previous = dr("PATH").ToString
                            last = current
                        End If
                        dr.Close()
                    End If
                    i += 1
                Next
            End If
        End If
        GetPlantCodeForFriendlyPath = current
    End Function

    ''' <summary>
    ''' Returns True only if every step completes. Any exception is swallowed and yields False, and
    ''' rows already written stay in the caller's transaction.
    ''' </summary>
    Public Function AddPlantNodeToDatabase(ByVal plant As PlantNodeExt, ByVal sPlantPathSeparator As Char, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        Dim result As Boolean = False
        Dim parentCode As Int32

        Try
            ' A null or empty ParentPath leaves parentCode at 0, and so does a path that cannot be
            ' resolved. In both cases the node is inserted as a root with NULL PARENT.
            If Not plant.ParentPath Is Nothing AndAlso plant.ParentPath.Length > 0 Then
                parentCode = GetPlantCodeForFriendlyPath(plant.ParentPath, sPlantPathSeparator, connection, transaction)
            End If

            Dim ParentPath As Object
            Dim LastNodeCode As Int32

            AldeNex.Helpers.ClearParameters(cmdAddPlantNode.Parameters)
            With cmdAddPlantNode
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Transaction = CType(transaction, OleDb.OleDbTransaction)
                If Not plant.TAG Is Nothing AndAlso plant.TAG.Length > 0 Then
                    .Parameters("TAG").Value = plant.TAG
                Else
                    .Parameters("TAG").Value = System.DBNull.Value
                End If

                If plant.NodeActive Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not plant.Description Is Nothing AndAlso plant.Description.Length > 0 Then
                    .Parameters("DESCRIPTION").Value = plant.Description
                Else
                    .Parameters("DESCRIPTION").Value = System.DBNull.Value
                End If

                ' Code 0 means "no parent" throughout this class.
                If parentCode = 0 Then
                    .Parameters("PARENT").Value = System.DBNull.Value
                Else
                    .Parameters("PARENT").Value = parentCode
                End If

                .ExecuteNonQuery()
            End With

            ' The parent's PATH is read so the new node's PATH can extend it. A root starts from
            ' "".
            If parentCode <> 0 Then
                ' Get path of parent:
                cmdGetPathForPlant.Connection = CType(connection, OleDb.OleDbConnection)
                cmdGetPathForPlant.Transaction = CType(transaction, OleDb.OleDbTransaction)
                cmdGetPathForPlant.Parameters("CODE").Value = parentCode
                ParentPath = cmdGetPathForPlant.ExecuteScalar
            Else
                ParentPath = ""
            End If

            ' Get last index of PlantStructure
            LastNodeCode = GetLastPlantCode(connection, transaction)

            ' Update Path:

            cmdUpdatePath.Connection = CType(connection, OleDb.OleDbConnection)
            cmdUpdatePath.Transaction = CType(transaction, OleDb.OleDbTransaction)
            cmdUpdatePath.Parameters("CODE").Value = LastNodeCode
            ' The new PATH is the parent path, then the node's own code, then ".". A parent
            ' "3.17." with new code 42 gives "3.17.42.", and a root with code 3 gives "3.". This
            ' is correct only if MAX(CODE) is the row just inserted.
            cmdUpdatePath.Parameters("PATH").Value = ParentPath.ToString & LastNodeCode.ToString & "."
            cmdUpdatePath.ExecuteNonQuery()

            ' Only child nodes inherit access groups. A new root gets no PLANTACCESSIBILITY rows
            ' here.
            If parentCode <> 0 Then
                InheritPlantAccessibility(parentCode, LastNodeCode, connection, transaction)
            End If

            result = True
        Catch ex As Exception

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns 0 when the query yields Nothing or when any error occurs. On an empty table MAX
    ''' returns DBNull, CInt then throws, and the Catch returns 0.
    ''' </summary>
    Private Function GetLastPlantCode(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Int32
        Try
            Dim result As Object

            cmdGetLastPlantCode.Connection = CType(connection, OleDb.OleDbConnection)
            cmdGetLastPlantCode.Transaction = CType(transaction, OleDb.OleDbTransaction)
            result = cmdGetLastPlantCode.ExecuteScalar
            If result Is Nothing Then Return 0
            GetLastPlantCode = CInt(result)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies every PGRPCODE row of the parent to the new node in one INSERT ... SELECT. A parent
    ''' 17 with groups 2 and 5 gives rows (42, 2) and (42, 5). Both codes are Int32 values formatted
    ''' into the SQL text. Errors are swallowed, so a failure here does not change
    ''' AddPlantNodeToDatabase's result.
    ''' </summary>
    Private Sub InheritPlantAccessibility(ByVal plantCode As Int32, ByVal nodeCode As Int32, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

        Dim sql As New Text.StringBuilder

        Try
            With sql
                .Append("INSERT INTO PLANTACCESSIBILITY (PLANTCODE, PGRPCODE) SELECT ")
                .Append(nodeCode.ToString)
                .Append(", PGRPCODE FROM PLANTACCESSIBILITY  WHERE PLANTCODE = ")
                .Append(plantCode.ToString)
            End With

            With New OleDb.OleDbCommand(sql.ToString, CType(connection, OleDb.OleDbConnection), CType(transaction, OleDb.OleDbTransaction))
                .ExecuteNonQuery()
                .Dispose()
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes only DESCRIPTION and ISACTIVE, leaving TAG, PARENT and PATH as they are. An empty
    ''' description is stored as NULL. The method returns True even when no row has that CODE,
    ''' because the affected-row count is not checked.
    ''' </summary>
    Public Function UpdatePlantNodeToDatabase(ByVal plantCode As Int32, ByVal plant As PlantNodeExt, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean
        Dim result As Boolean = False
        Try
            AldeNex.Helpers.ClearParameters(cmdUpdatePlantNode.Parameters)
            With cmdUpdatePlantNode
                .Connection = CType(connection, OleDb.OleDbConnection)
                .Transaction = CType(transaction, OleDb.OleDbTransaction)
                .Parameters("CODE").Value = plantCode
                If plant.NodeActive Then
                    .Parameters("ISACTIVE").Value = 1
                Else
                    .Parameters("ISACTIVE").Value = 0
                End If

                If Not plant.Description Is Nothing AndAlso plant.Description.Length > 0 Then
                    .Parameters("DESCRIPTION").Value = plant.Description
                Else
                    .Parameters("DESCRIPTION").Value = System.DBNull.Value
                End If

                .ExecuteNonQuery()
            End With
            result = True
        Catch ex As Exception

        End Try
        Return result
    End Function


    ''' <summary>
    ''' Always returns a new PlantNodeExt. Only Description and NodeActive are filled, and they keep
    ''' their defaults when no row matches or an error is caught.
    ''' </summary>
    Public Function GetPlantNodeData(ByVal plantCode As Int32, ByVal sPlantPathSeparator As Char, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As PlantNodeExt
        Dim data As New PlantNodeExt
        Dim dr As IDataReader

        Try
            cmdGetPlantData.Connection = CType(connection, OleDb.OleDbConnection)
            cmdGetPlantData.Transaction = CType(transaction, OleDb.OleDbTransaction)
            cmdGetPlantData.Parameters("CODE").Value = plantCode
            dr = cmdGetPlantData.ExecuteReader(CommandBehavior.SingleResult)

            If dr.Read Then
                data.Description = dr("DESCRIPTION").ToString
                ' CBool maps any nonzero ISACTIVE to True, which matches the 1 and 0 written by
                ' the add and update methods.
                data.NodeActive = CBool(dr("ISACTIVE"))
            End If
            dr.Close()

        Catch ex As Exception

        End Try
        Return data
    End Function

#End Region

End Class
