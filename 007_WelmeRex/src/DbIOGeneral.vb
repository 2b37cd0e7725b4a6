' Provides OleDb helpers that run on a connection and transaction supplied by the caller: looking
' up or inserting lookup-table codes, building and storing DOCUMENTS rows, keeping key/value pairs
' in CIDATA, and checking text against size limits. Each method binds its commands to the passed
' connection and transaction, so the caller opens, commits and rolls back. ConvertDocumentLinks
' builds descriptions through ProcessFileNameToDescription, and its array can be handed to
' AddDocumentList. SetUserDefinedData calls GetUserDefinedKeys first to choose between UPDATE and
' INSERT.
Imports System.Data.OleDb
Imports System.Text
Imports ValleRo.RenleRo
Imports ValtaRa
Imports valleRo

''' <summary>
''' Holds no state, so every call depends only on its arguments and the database reached through the
''' given connection.
''' </summary>
Public Class DbIOGeneral

	''' <summary>
	''' Gets the relationship of the field to the key table.  If item does not exist it tries to insert it an add it to the keytable, finally returning the key.
	''' </summary>
	''' <param name="sText"></param>
	''' <param name="sTable"></param>
	''' <param name="sTextField"></param>
	''' <param name="sCodeField"></param>
	''' <param name="connection"></param>
	''' <param name="transaction"></param>
	''' <returns></returns>
	Public Function GetPickUpRelation(ByVal sText As String, ByVal sTable As String, ByVal sTextField As String, _
  ByVal sCodeField As String, ByVal connection As IDbConnection, _
  ByVal transaction As IDbTransaction) As Object
		' Zero means "not found": CInt of the Nothing that ExecuteScalar returns for no row gives
		' 0.
		Dim nRelationCode As Integer = 0
		Dim oCmd As IDbCommand = Nothing
		Try
			' Pass 0 selects the code. If it is missing and the text is non-empty, the row is
			' inserted, and pass 1 selects again to read the code the database assigned.
			For nPass As Integer = 0 To 1
				' First Pass locate it, if it's not there we do a second pass to insert it
				oCmd = New OleDbCommand("SELECT " & sCodeField & " FROM " & sTable & " WHERE " & sTextField & " = ?", _
				 CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))
				' Nothing is sent as an empty string so the parameter always has a value. The
				' empty-text check below then stops any insert.
				oCmd.Parameters.Add(New OleDbParameter("sText", OleDbType.VarWChar) With {.Value = If(sText, "")})
				nRelationCode = CInt(oCmd.ExecuteScalar)
				oCmd.Dispose()
				If nRelationCode <> 0 Then Exit For
				' if nothing is returned and we have made the insert, we return null value

				If sText Is Nothing OrElse sText.Length <= 0 Then Exit For

				' if the pick up is not currently in the table then lets add it and get it's value
				oCmd = New OleDbCommand("INSERT INTO " & sTable & "(" & sTextField & ", REMOVED) VALUES (?,0)", CType(connection, OleDbConnection), CType(transaction, OleDbTransaction))

				' Only the text and REMOVED = 0 are written. The code column is left for the
				' database to fill, which is why the next pass reads it back.
				Dim parName As Data.OleDb.OleDbParameter
				parName = New OleDbParameter("sText", OleDbType.VarWChar) 'adVarWChar
				parName.Value = sText
				oCmd.Parameters.Add(parName)

				oCmd.ExecuteNonQuery()
				oCmd.Dispose()
			Next
		Catch
			' Any failure here returns DBNull instead of raising, including a failed cast of the
			' connection or a NULL code that CInt cannot convert.
			Return DBNull.Value
		Finally
			If oCmd IsNot Nothing Then oCmd.Dispose()
		End Try
		' For example, "Pump" is absent, gets inserted, and the second select returns 17, so 17 is
		' returned. Empty text that is not found returns DBNull.
		If nRelationCode = 0 Then Return DBNull.Value
		Return nRelationCode
	End Function

  ''' <summary>
  ''' Copies each link's Name under the given parent type and code and derives a description from
  ''' the file name without extension. For example, "pumpSpecSheet.pdf" gives "pump Spec Sheet". A
  ''' Nothing or empty list returns Nothing.
  ''' </summary>
  Public Function ConvertDocumentLinks(ByVal nParentType As ValtaRa.Constants.ParentTypes, ByVal nParentCode As Integer, ByVal docuLinks As ArrayList) As DocumentLink()
    If docuLinks IsNot Nothing AndAlso docuLinks.Count > 0 Then
      Dim aLinks As New ArrayList
      ' The typed loop variable casts each ArrayList entry, so an entry that is not a DocumentLink
      ' throws InvalidCastException.
      For Each dLink As DocumentLink In docuLinks
        Dim dNewLink As New DocumentLink("", 0)
        dNewLink.ParentType = nParentType
        dNewLink.ParentCode = nParentCode
        dNewLink.Name = dLink.Name
        dNewLink.Description = ProcessFileNameToDescription(IO.Path.GetFileNameWithoutExtension(dLink.Name))
        aLinks.Add(dNewLink)
      Next
      Return aLinks.ToArray(GetType(DocumentLink))
    End If
    Return Nothing
  End Function

	''' <summary>
	''' Inserts one DOCUMENTS row per link inside the caller's transaction. The Integer result is 0
	''' on every path that does not throw.
	''' </summary>
	Public Function AddDocumentList(ByVal AddArray As DocumentLink(), ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
		Try
			If AddArray Is Nothing OrElse AddArray.Length <= 0 Then Return Nothing
			Dim cmdWriter As New OleDbCommand
			cmdWriter.CommandText = "INSERT INTO DOCUMENTS (PARENTCODE, PARENTTYPECODE, NAME, DESCRIPTION, " & _
			 "SENDTOCALIBRATOR, STOREDFILE, FILESTOREDINDATABASE) VALUES (?,?,?,?,?,?,?)"

			' OleDb binds parameters by position, so this order must match the column list and the
			' ? placeholders. The names only serve the lookups in the loop.
			cmdWriter.Parameters.AddRange(New OleDbParameter() _
				{New OleDbParameter("PARENTCODE", OleDbType.[Integer], 4, "PARENTCODE"), _
				 New OleDbParameter("PARENTTYPECODE", OleDbType.[Integer], 4, "PARENTTYPECODE"), _
				 New OleDbParameter("NAME", OleDbType.VarWChar, 512, "NAME"), _
				 New OleDbParameter("DESCRIPTION", OleDbType.VarWChar, 512, "DESCRIPTION"), _
				 New OleDbParameter("SENDTOCALIBRATOR", OleDbType.UnsignedTinyInt, 1, "SENDTOCALIBRATOR"), _
				 New OleDbParameter("STOREDFILE", OleDbType.Binary, Integer.MaxValue, "STOREDFILE"), _
				 New OleDbParameter("FILESTOREDINDATABASE", OleDbType.UnsignedTinyInt, 1, "FILESTOREDINDATABASE")})
			cmdWriter.Connection = CType(connection, OleDbConnection)
			cmdWriter.Transaction = CType(transaction, OleDbTransaction)

			' One command is reused for every row; only the parameter values change before each
			' ExecuteNonQuery.
			For Each nwLink As DocumentLink In AddArray
				cmdWriter.Parameters("PARENTCODE").Value = nwLink.ParentCode
				cmdWriter.Parameters("PARENTTYPECODE").Value = nwLink.ParentType
				' Empty or Nothing names and descriptions are stored as NULL rather than as empty
				' strings.
				If Not (nwLink.Name Is Nothing OrElse nwLink.Name.Length <= 0) Then
					cmdWriter.Parameters("NAME").Value = nwLink.Name
				Else
					cmdWriter.Parameters("NAME").Value = DBNull.Value
				End If
				If Not (nwLink.Description Is Nothing OrElse nwLink.Description.Length <= 0) Then
					cmdWriter.Parameters("DESCRIPTION").Value = nwLink.Description
				Else
					cmdWriter.Parameters("DESCRIPTION").Value = DBNull.Value
				End If
				cmdWriter.Parameters("SENDTOCALIBRATOR").Value = nwLink.SendToCalibrator
				' CObj gives both branches of If the type Object, so DBNull and the byte data can
				' share one expression.
				cmdWriter.Parameters("STOREDFILE").Value = If(nwLink.FileToStore Is Nothing, CObj(DBNull.Value), nwLink.FileToStore)
				cmdWriter.Parameters("FILESTOREDINDATABASE").Value = nwLink.FileStoredInDatabase
        cmdWriter.ExecuteNonQuery()
			Next
			cmdWriter.Dispose()
		Catch exErr As Exception
			Throw exErr
		End Try
  End Function

#Region " GetDocuFriendlyName "
  ''' <summary>
  ''' Turns a file name into words: underscores become spaces, and a space is added before each
  ''' uppercase non-digit letter that does not follow a space. Names that are already all uppercase
  ''' come back unchanged, underscores included. The first check runs outside the Try, so Nothing
  ''' throws.
  ''' </summary>
  Private Function ProcessFileNameToDescription(ByVal sFileName As String) As String
    If sFileName = sFileName.ToUpper Then Return sFileName
    sFileName = sFileName.Replace("_", " ")
    Dim sb As New Text.StringBuilder
    Try
      For ixChar As Integer = 0 To sFileName.Length - 1
        Dim sChar As String = sFileName.Substring(ixChar, 1)
        If sChar = sChar.ToUpper And Not Char.IsDigit(sChar(0)) AndAlso ixChar > 0 AndAlso sFileName.Substring(ixChar - 1, 1) <> " " Then
          sb.Append(" ")
        End If
        sb.Append(sChar)
      Next
    Catch ex As Exception
      Return sFileName
    End Try
    Return sb.ToString.Trim
  End Function
#End Region

  Public Sub SetUserDefinedData(sKey As String, sValue As String, connection As IDbConnection, transaction As IDbTransaction)
    Try
      Dim cmdWriter As New OleDbCommand
      ' The key list is read on every call to decide between an update and an insert.
      If GetUserDefinedKeys(connection, transaction).Contains(sKey) Then
        ' UPDATE takes SVALUE before SKEY and INSERT the reverse; each Add order matches its own
        ' placeholders.
        cmdWriter.CommandText = "UPDATE CIDATA SET SVALUE = ? WHERE SKEY = ?"
        cmdWriter.Parameters.Add(New OleDbParameter("SVALUE", OleDbType.VarWChar, 1073741823, "SVALUE"))
        cmdWriter.Parameters("SVALUE").Value = sValue
        'skey
        cmdWriter.Parameters.Add(New OleDbParameter("SKEY", OleDbType.VarWChar, 50, "SKEY"))
        cmdWriter.Parameters("SKEY").Value = sKey
      Else
        cmdWriter.CommandText = "INSERT INTO CIDATA (SKEY, SVALUE) VALUES (?,?)"
        'skey
        cmdWriter.Parameters.Add(New OleDbParameter("SKEY", OleDbType.VarWChar, 50, "SKEY"))
        cmdWriter.Parameters("SKEY").Value = sKey
        cmdWriter.Parameters.Add(New OleDbParameter("SVALUE", OleDbType.VarWChar, 1073741823, "SVALUE"))
        cmdWriter.Parameters("SVALUE").Value = sValue
      End If
      cmdWriter.Connection = CType(connection, OleDbConnection)
      cmdWriter.Transaction = CType(transaction, OleDbTransaction)
      cmdWriter.ExecuteScalar()
      cmdWriter.Dispose()
    Catch ex As Exception
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Returns an empty string when no row matches. If several rows share the key, the last one read
  ''' wins.
  ''' </summary>
  Public Function GetUserDefinedData(ByVal sKey As String, connection As IDbConnection, transaction As IDbTransaction) As String
    Dim sResult As String = ""
    Try
      Dim reader As IDataReader = Nothing, cmdRead As New OleDbCommand
      cmdRead.CommandText = "SELECT SVALUE FROM CIDATA WHERE SKEY = ?"
      'skey
      cmdRead.Parameters.Add(New OleDbParameter("SKEY", OleDbType.VarWChar, 50, "SKEY"))
      cmdRead.Parameters("SKEY").Value = sKey
      cmdRead.Connection = CType(connection, OleDbConnection)
      cmdRead.Transaction = CType(transaction, OleDbTransaction)
      reader = cmdRead.ExecuteReader(CommandBehavior.SingleResult)
      While reader.Read
        sResult = AldeNex.ReadDb.GetString(reader, "SVALUE")
      End While
      reader.Close()
      cmdRead.Dispose()
    Catch ex As Exception
      Throw ex
    End Try
    Return sResult
  End Function

  ''' <summary>
  ''' Reads every key in CIDATA. There is no ORDER BY, so the database decides the order.
  ''' </summary>
  Public Function GetUserDefinedKeys(connection As IDbConnection, transaction As IDbTransaction) As List(Of String)
    Dim result As New List(Of String)
    Try
      Dim reader As IDataReader = Nothing, cmdRead As New OleDbCommand
      cmdRead.CommandText = "SELECT SKEY FROM CIDATA"
      cmdRead.Connection = CType(connection, OleDbConnection)
      cmdRead.Transaction = CType(transaction, OleDbTransaction)
      reader = cmdRead.ExecuteReader()
      While reader.Read
        result.Add(AldeNex.ReadDb.GetString(reader, "SKEY"))
      End While
      reader.Close()
      cmdRead.Dispose()
    Catch ex As Exception
      Throw ex
    End Try
    Return result
  End Function

  ''' <summary>
  ''' Returns True even when no row matched. False comes only from an exception, which is swallowed.
  ''' </summary>
  Public Function RemoveUserDefinedData(ByVal sKey As String, connection As IDbConnection, transaction As IDbTransaction) As Boolean
    Try
      Dim cmdDeleter As New OleDbCommand With {.CommandText = "DELETE FROM CIDATA WHERE SKEY = ?"}
      cmdDeleter.Parameters.Add(New OleDbParameter("SKEY", OleDbType.VarWChar, 50, "SKEY"))
      'skey
      cmdDeleter.Parameters("SKEY").Value = sKey
      cmdDeleter.Connection = CType(connection, OleDbConnection)
      cmdDeleter.Transaction = CType(transaction, OleDbTransaction)
      cmdDeleter.ExecuteScalar()
      cmdDeleter.Dispose()
    Catch ex As Exception
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Check UTF8 byte length of <paramref name="text"/> and truncate it if it's above the limit.
  ''' </summary>
  ''' <param name="text">String to check and truncate.</param>
  ''' <param name="limit">Limit in bytes.</param>
  ''' <returns>Truncated string</returns>
  Public Function TruncateStringToByteLimit(text As String, limit As Integer) As String
    ' Removes one UTF-16 character at a time from the end until the UTF-8 byte count fits. For
    ' example, "héllo" (6 bytes) with limit 5 becomes "héll" (5 bytes).
    If Not String.IsNullOrEmpty(text) Then
      While Encoding.UTF8.GetByteCount(text) > limit
        text = text.Substring(0, text.Length - 1)
      End While
    End If
    Return text
  End Function

  ''' <summary>
  ''' If we're using Oracle and the text exceeds 4000 bytes OR if the text exceeds 4000 CHARACTERS in length
  ''' </summary>
  ''' <param name="note"></param>
  ''' <returns></returns>
  ''' <remarks>since Oracle's cache limitation is based on a variable length data type in a 4000 byte cache;
  ''' however, if we are converting our data to char (type 1), then we are limited to 4000 characters regardless of how many bytes in total these become.</remarks>
  Public Function IsProcedureNoteTooLong(note As String) As Boolean
    ' Nothing or an empty note is never too long. Oracle is measured in UTF-8 bytes and other
    ' databases in characters, so 3000 "é" characters (6000 bytes) fail on Oracle but pass
    ' elsewhere.
    If Not String.IsNullOrEmpty(note) Then
      If Helpers.IsOracle Then
        If Encoding.UTF8.GetByteCount(note) > 4000 Then Return True
      Else
        If note.Length > 4000 Then Return True
      End If
    End If
    Return False
  End Function

End Class
