''' <summary>
''' Reads, inserts, updates, deletes and copies rows of the DOCUMENTS table, each of which links a
''' document to a parent identified by a parent code and a parent type code, and maps each row to a
''' DocumentLink object. The data methods are Shared, and most come in pairs: the overload taking an
''' IDataConnection passes its DbConnection and DbTransaction to the overload that takes them
''' directly. Every command therefore runs on the caller's connection and inside the caller's
''' transaction, and none of these methods closes that connection. Copying and history creation
''' chain the other methods: DocumentLinkList loads the source rows, GetStoredFile fills FileToStore
''' for links whose file is held in the database, and AddDocumentList writes those rows again as new
''' records. OleDb placeholders are positional, so parameters must be added in the same order as the
''' ? marks appear in the SQL.
''' </summary>
Public Class DbhDocumentLink
    Inherits DbhBase

    ''' <summary>
    ''' Chains to the parameterless constructor first, so designer initialisation has run before the
    ''' connection is assigned.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection)
        Me.New()
        Me.DataConnection = dataConnection
    End Sub

    ''' <summary>
    ''' MyClass.New runs this class's own parameterless constructor. Adding the instance to the
    ''' container lets the container dispose it.
    ''' </summary>
    Protected Sub New(ByVal Container As System.ComponentModel.IContainer)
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
        ' Child components are released only on an explicit Dispose. The finalizer path, where
        ' disposing is False, goes straight to the base class.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Created by InitializeComponent for designer use only. The Shared methods below cannot reach
    ''' this instance field and work on the connection passed to them.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI.1;Data Source=dbhost.example\CMXSQLEXPRESS;User ID=sa;Initial Catalog=ELVILIX_" &
"Demo_Database"

    End Sub

    Public Overloads Shared Function DocumentLinkList(ByVal parentTypeCode As ValtaRa.Constants.ParentTypes, ByVal parentCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As ValleRo.RenleRo.DocumentLink()
        Return DocumentLinkList(parentTypeCode, parentCode, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' Returns the links of one parent as a typed array, which has zero length when no rows match.
    ''' It returns Nothing instead of throwing when anything fails, so callers must handle both
    ''' results.
    ''' </summary>
    Public Overloads Shared Function DocumentLinkList(ByVal parentTypeCode As ValtaRa.Constants.ParentTypes, ByVal parentCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As ValleRo.RenleRo.DocumentLink()
        Dim sqlCommand As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim reader As System.Data.OleDb.OleDbDataReader = Nothing

        Try
            With sqlCommand
                .Append("SELECT CODE, PARENTCODE, PARENTTYPECODE, DESCRIPTION, NAME, SENDTOCALIBRATOR, FILESTOREDINDATABASE ")
                .Append("FROM DOCUMENTS ")
                ' The names given to AddWithValue below do not bind to the SQL. Values bind by
                ' position, so parent code must come first and parent type second.
                .Append("WHERE PARENTCODE = ?")
                .Append(" AND PARENTTYPECODE = ?")
            End With

            Dim command As New System.Data.OleDb.OleDbCommand(sqlCommand.ToString, connection, transaction)
            command.Parameters.AddWithValue("PARENTCODE", parentCode)
            ' The enum is converted to its Integer value so that it compares with the numeric
            ' PARENTTYPECODE column.
            command.Parameters.AddWithValue("PARENTTYPECODE", CInt(parentTypeCode))
            reader = command.ExecuteReader(CommandBehavior.SingleResult)

            Dim list As New ArrayList

            While reader.Read
                ' The empty first argument and the CODE value go to the DocumentLink constructor.
                ' DbCode is then set from the same column, and later calls use DbCode to fetch the
                ' stored file.
                Dim newObj As New ValleRo.RenleRo.DocumentLink("", CInt(reader("CODE")))

                newObj.DbCode = CInt(reader("CODE"))
                newObj.ParentCode = CInt(reader("PARENTCODE"))
                newObj.ParentType = CInt(reader("PARENTTYPECODE"))
                ' ToString turns a database null into an empty text. A null in any column read
                ' with CInt or CBool throws instead, which ends in the catch block and makes the
                ' method return Nothing.
                newObj.Description = reader("DESCRIPTION").ToString
                newObj.Name = reader("NAME").ToString
                newObj.SendToCalibrator = CBool(reader("SENDTOCALIBRATOR"))
                newObj.FileStoredInDatabase = CBool(reader("FILESTOREDINDATABASE"))

                list.Add(newObj)
            End While

            ' The reader is closed before the command is disposed. The connection is left open
            ' because it belongs to the caller.
            reader.Close()
            'No need to close the connection as we are sharing it.
            command.Dispose()

            ' ArrayList.ToArray with a Type builds a real DocumentLink array, so DirectCast
            ' succeeds. When no rows were read, the result is an empty array, not Nothing.
            Return DirectCast(list.ToArray(GetType(ValleRo.RenleRo.DocumentLink)), ValleRo.RenleRo.DocumentLink())
        Catch ex As Exception
            'Some error occured.
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
            Return Nothing
        End Try

    End Function

    Public Overloads Shared Sub CopyDocumentList(ByVal fromCode As Integer, ByVal toCode As Integer, ByVal parentType As ValtaRa.Constants.ParentTypes, ByVal dataConnection As ValleRo.IDataConnection)
        CopyDocumentList(fromCode, toCode, parentType, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Sub

    ''' <summary>
    ''' Duplicates every link of parent fromCode as new rows under toCode, with the same parent
    ''' type. The source rows are never modified, because only the in-memory objects get the new
    ''' parent code before they are inserted.
    ''' </summary>
    Public Overloads Shared Sub CopyDocumentList(ByVal fromCode As Integer, ByVal toCode As Integer, ByVal parentType As ValtaRa.Constants.ParentTypes, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)
        Dim sourceList() As ValleRo.RenleRo.DocumentLink = DocumentLinkList(parentType, fromCode, connection, transaction)

        If sourceList.Length > 0 Then
            For Each doc As ValleRo.RenleRo.DocumentLink In sourceList
                ' CODE is not in AddDocumentList's INSERT column list, so the copies do not reuse
                ' the source codes, while DbCode on the object still points at the source row.
                doc.ParentCode = toCode

                If doc.FileStoredInDatabase Then
                    ' The stored file is read through the source row's DbCode before any insert
                    ' happens. This gives each new row its own copy of the bytes.
                    doc.FileToStore = GetStoredFile(doc.DbCode, connection, transaction)
                End If
            Next
            AddDocumentList(sourceList, connection, transaction)
        End If
    End Sub

    Public Overloads Shared Function AddDocumentList(ByVal AddArray() As ValleRo.RenleRo.DocumentLink, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        AddDocumentList(AddArray, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' Prepares one INSERT command and reuses it, reassigning the parameter values for each link.
    ''' An empty array does nothing. Any failure is rethrown as BxErrorMessageException carrying
    ''' only the original message, and rows already inserted are left to the caller's transaction to
    ''' keep or roll back.
    ''' </summary>
    Public Overloads Shared Function AddDocumentList(ByVal AddArray() As ValleRo.RenleRo.DocumentLink, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer
        Try
            If AddArray.Length > 0 Then
                Dim AddCommand As New System.Data.OleDb.OleDbCommand
                AddCommand.CommandText = "INSERT INTO DOCUMENTS (PARENTCODE, PARENTTYPECODE, NAME, DESCRIPTION, SENDTOCALIBRATOR, STOREDFILE, FILESTOREDINDATABASE) VALUES (?,?,?,?,?,?,?)"
                ' The parameter order matches the VALUES list. NAME and DESCRIPTION are sized at
                ' 512 characters, the two flags are one-byte values, and STOREDFILE is sized at
                ' Integer.MaxValue so that a file of any length fits.
                AddCommand.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PARENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PARENTCODE"), New System.Data.OleDb.OleDbParameter("PARENTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PARENTTYPECODE"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 512, "NAME"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 512, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("SENDTOCALIBRATOR", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SENDTOCALIBRATOR"), New System.Data.OleDb.OleDbParameter("STOREDFILE", System.Data.OleDb.OleDbType.Binary, Integer.MaxValue, "STOREDFILE"), New System.Data.OleDb.OleDbParameter("FILESTOREDINDATABASE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "FILESTOREDINDATABASE")})
                AddCommand.Connection = connection
                AddCommand.Transaction = transaction

                For Each NewObj As ValleRo.RenleRo.DocumentLink In AddArray
                    AddCommand.Parameters("PARENTCODE").Value = NewObj.ParentCode
                    AddCommand.Parameters("PARENTTYPECODE").Value = NewObj.ParentType
                    AddCommand.Parameters("NAME").Value = NewObj.Name
                    AddCommand.Parameters("DESCRIPTION").Value = NewObj.Description
                    AddCommand.Parameters("SENDTOCALIBRATOR").Value = NewObj.SendToCalibrator
                    ' A missing FileToStore is sent as a database null. CopyDocumentList fills it only for links
                    ' whose file is stored in the database.
                    AddCommand.Parameters("STOREDFILE").Value = If(NewObj.FileToStore Is Nothing, CObj(DBNull.Value), NewObj.FileToStore)
                    AddCommand.Parameters("FILESTOREDINDATABASE").Value = NewObj.FileStoredInDatabase
                    ' Each link produces one INSERT. The code the new row receives is not read
                    ' back, so the objects keep their previous DbCode.
                    AddCommand.ExecuteNonQuery()
                Next
                'Do not close as we are sharing this connection
                AddCommand.Dispose()
            End If

        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one row per link, matching on the link's Code property. This method has only the
    ''' IDataConnection form. Errors are rethrown as BxErrorMessageException with the original
    ''' message.
    ''' </summary>
    Public Shared Function DeleteDocumentList(ByVal DeleteArray() As ValleRo.RenleRo.DocumentLink, ByVal dataConnection As ValleRo.IDataConnection) As Integer

        If DeleteArray.Length > 0 Then

            Dim DeleteCommand As New System.Data.OleDb.OleDbCommand
            DeleteCommand.CommandText = "DELETE FROM DOCUMENTS WHERE (CODE = ?)"

            ' The long constructor marks the parameter as an input, non-nullable, with no
            ' precision or scale, and ties it to the CODE column's original version. That column
            ' mapping matters only to a DataAdapter, because the value is set explicitly below.
            DeleteCommand.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})

            DeleteCommand.Connection = dataConnection.DbConnection
            DeleteCommand.Transaction = dataConnection.DbTransaction

            Try
                For Each doc As ValleRo.RenleRo.DocumentLink In DeleteArray
                    DeleteCommand.Parameters("CODE").Value = doc.Code
                    DeleteCommand.ExecuteNonQuery()
                Next
                DeleteCommand.Dispose()
            Catch ex As Exception
                Throw New ValleRo.BxErrorMessageException(ex.Message)
            End Try

        End If


    End Function

    ''' <summary>
    ''' Here the parent type is a plain Integer, not the ParentTypes enum, and it is passed on
    ''' unchanged.
    ''' </summary>
    Public Overloads Shared Function DeleteAllDocumentsForParent(ByVal parentCode As Integer, ByVal parentTypeCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        DeleteAllDocumentsForParent(parentCode, parentTypeCode, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' A single DELETE removes every link of the parent at once. When no rows match, nothing
    ''' happens and no error is raised.
    ''' </summary>
    Public Overloads Shared Function DeleteAllDocumentsForParent(ByVal parentCode As Integer, ByVal parentTypeCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Integer

        Dim deleteCommand As New System.Data.OleDb.OleDbCommand
        deleteCommand.CommandText = "DELETE FROM DOCUMENTS WHERE (PARENTCODE = ?) AND (PARENTTYPECODE = ?)"

        deleteCommand.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {
            New System.Data.OleDb.OleDbParameter("PARENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PARENTCODE", System.Data.DataRowVersion.Original, Nothing),
            New System.Data.OleDb.OleDbParameter("PARENTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PARENTTYPECODE", System.Data.DataRowVersion.Original, Nothing)
            })

        deleteCommand.Connection = connection
        deleteCommand.Transaction = transaction

        Try
            ' The values are assigned in placeholder order: parent code first, then parent type.
            deleteCommand.Parameters("PARENTCODE").Value = parentCode
            deleteCommand.Parameters("PARENTTYPECODE").Value = parentTypeCode
            deleteCommand.ExecuteNonQuery()
            deleteCommand.Dispose()

        Catch ex As Exception
            Throw New ValleRo.BxErrorMessageException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Changes only the description, name and SENDTOCALIBRATOR of each link, matched by Code. The
    ''' parent, the stored file and the FILESTOREDINDATABASE flag are left as they are. An empty
    ''' array does nothing.
    ''' </summary>
    Public Shared Sub UpdateDocumentList(ByVal UpdateArray() As ValleRo.RenleRo.DocumentLink, ByVal dataConnection As ValleRo.IDataConnection)
        If UpdateArray.Length > 0 Then
            Dim UpdateCommand As New System.Data.OleDb.OleDbCommand
            UpdateCommand.CommandText = "UPDATE DOCUMENTS SET DESCRIPTION = ?, NAME = ?, SENDTOCALIBRATOR = ? WHERE (CODE = ?)"
            ' The collection order is DESCRIPTION, NAME, SENDTOCALIBRATOR, CODE, which matches the
            ' ? marks in the UPDATE statement.
            UpdateCommand.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 512, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 512, "NAME"), New System.Data.OleDb.OleDbParameter("SENDTOCALIBRATOR", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SENDTOCALIBRATOR"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})

            UpdateCommand.Connection = dataConnection.DbConnection
            UpdateCommand.Transaction = dataConnection.DbTransaction

            Try
                For Each doc As ValleRo.RenleRo.DocumentLink In UpdateArray
                    ' CODE is assigned first here, which does no harm: binding follows the
                    ' parameter collection's order, not the order of assignment.
                    UpdateCommand.Parameters("CODE").Value = doc.Code
                    UpdateCommand.Parameters("DESCRIPTION").Value = doc.Description
                    UpdateCommand.Parameters("NAME").Value = doc.Name
                    UpdateCommand.Parameters("SENDTOCALIBRATOR").Value = doc.SendToCalibrator
                    UpdateCommand.ExecuteNonQuery()
                Next
                UpdateCommand.Dispose()

            Catch ex As Exception
                Throw New ValleRo.BxErrorMessageException(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Updates records to the new parent code before the old record is archived
    ''' </summary>
    ''' <param name="fromCode">The code of the parent kit/ working file</param>
    ''' <param name="toCode">The code of the historical parent kit/ work file</param>
    ''' <param name="parentTypeCode">The type of parent: Kit or WorkFile</param>
    Public Overloads Shared Sub CreateDocumentListHistory(ByVal fromCode As Integer, ByVal toCode As Integer, ByVal parentTypeCode As ValtaRa.Constants.ParentTypes, ByVal dataConnection As ValleRo.IDataConnection)
        ' For example, if parent 10 owns rows 5 and 6 and toCode is 20, rows 5 and 6 are moved to
        ' parent 20, and then two new rows with fresh codes are inserted under parent 10. The
        ' history keeps the original rows, and the working parent gets copies.
        Dim sourceDocList As ValleRo.RenleRo.DocumentLink()

        ' The list must be read before the UPDATE runs, because after it no rows remain under
        ' fromCode. The loaded objects keep ParentCode equal to fromCode, which is why the later
        ' insert puts the copies back under the working parent.
        sourceDocList = DocumentLinkList(parentTypeCode, fromCode, dataConnection.DbConnection, dataConnection.DbTransaction)

        If sourceDocList.Length > 0 Then

            Dim sbSql As New Text.StringBuilder
            Dim cmd As IDbCommand = Nothing

            sbSql.Append(" UPDATE DOCUMENTS SET PARENTCODE = ?")
            sbSql.Append(" WHERE PARENTCODE = ?")
            sbSql.Append(" AND PARENTTYPECODE = ?")

            Try
                cmd = New OleDb.OleDbCommand(sbSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                ' The parameter names are ignored for binding. Their order must match the SQL: the
                ' new parent code, then the old parent code, then the type.
                DirectCast(cmd, OleDb.OleDbCommand).Parameters.AddWithValue("NEWPARENTCODE", toCode)
                DirectCast(cmd, OleDb.OleDbCommand).Parameters.AddWithValue("PARENTCODE", fromCode)
                DirectCast(cmd, OleDb.OleDbCommand).Parameters.AddWithValue("PARENTTYPECODE", CInt(parentTypeCode))
                cmd.ExecuteNonQuery()

            Catch OleEx As OleDb.OleDbException
                ' Only OleDbException is wrapped here; any other exception propagates unchanged.
                ' The Finally block disposes the command in both cases.
                Throw New ValleRo.BxInvalidOperationExeption(OleEx)

            Finally
                cmd.Dispose()
            End Try

            For Each doc As ValleRo.RenleRo.DocumentLink In sourceDocList
                If doc.FileStoredInDatabase Then
                    ' DbCode still identifies the original row, which now sits under toCode. The
                    ' update changed only PARENTCODE, so the file is still found by its code.
                    doc.FileToStore = GetStoredFile(doc.DbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
                End If
            Next

            'Add the array back into the database (as a new record)
            AddDocumentList(sourceDocList, dataConnection.DbConnection, dataConnection.DbTransaction)
        End If

    End Sub

    Public Overloads Shared Function GetStoredFile(ByVal dbCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As Byte()
        Return GetStoredFile(dbCode, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' Reads the STOREDFILE column of one row in 1450-byte chunks into a buffer sized from the
    ''' column's total length. It returns Nothing on any exception, including when no row has the
    ''' given code, because GetBytes fails when there is no current row.
    ''' </summary>
    Public Overloads Shared Function GetStoredFile(ByVal dbCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As Byte()
        Dim sqlCommand As System.Text.StringBuilder = New System.Text.StringBuilder

        With sqlCommand
            .Append("SELECT STOREDFILE ")
            .Append("FROM DOCUMENTS ")
            .Append("WHERE CODE = ?")
        End With
        Dim command As New System.Data.OleDb.OleDbCommand(sqlCommand.ToString, connection, transaction)
        command.Parameters.AddWithValue("CODE", dbCode)
        Dim reader As System.Data.OleDb.OleDbDataReader = Nothing

        Try
            ' SequentialAccess streams the column's data instead of loading the whole row into
            ' memory, which suits large binary values.
            reader = command.ExecuteReader(CommandBehavior.SequentialAccess)

            Dim bufferSize As Integer = 1450 'Size of the BLOB buffer.
            Dim outbyte(bufferSize - 1) As Byte 'The BLOB byte() buffer to be filled by GetBytes.
            Dim retval As Long  'The bytes returned from GetBytes.
            Dim startIndex As Long = 0 'The starting position in the BLOB output.
            Dim realSize As Integer

            ' Read the bytes into outbyte[] and retain the number of bytes returned.
            reader.Read()
            startIndex = 0

            'Get the total size of the file
            realSize = reader.GetBytes(0, startIndex, Nothing, 0, 0)

            'Create the return buffer
            Dim fileBuffer(realSize - 1) As Byte

            ' For example, a 3000-byte file is read as 1450, 1450 and then 100 bytes. The loop
            ' copies the first two chunks to positions 0–1449 and 1450–2899 and stops when 100
            ' bytes are returned. The final loop copies those 100 bytes to positions 2900–2999.
            retval = reader.GetBytes(0, startIndex, outbyte, 0, bufferSize)

            'Continue reading and writing While there are bytes beyond the
            'size of the buffer.

            Do While retval = bufferSize
                For i As Long = 0 To retval - 1
                    Try
                        fileBuffer(startIndex + i) = outbyte(i)
                    Catch ex As Exception

                        fileBuffer(startIndex + i) = outbyte(i)

                    End Try
                Next


                ' The loop body runs only when a full buffer was read, so advancing by bufferSize
                ' matches the number of bytes just copied.
                startIndex += bufferSize

                retval = reader.GetBytes(0, startIndex, outbyte, 0, bufferSize)
            Loop

            ' Write the remaining buffer.
            For i As Long = 0 To retval - 1
                ' This copies the last, partial chunk. When the length is an exact multiple of
                ' 1450, the final read returns 0 and nothing is copied here.
                fileBuffer(startIndex + i) = outbyte(i)
            Next

            reader.Close()

            command.Dispose()
            Return fileBuffer
        Catch ex As Exception
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If

            ' On failure, the open reader is closed and the command is disposed before Nothing is
            ' returned. The caller's connection stays open.
            command.Dispose()
            Return Nothing
        End Try
    End Function

End Class
