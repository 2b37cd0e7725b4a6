' Reads the latest event code, copies a parent's document links into history rows tied to an
' event, and stores an average result along with a calibrator list. All data access runs on the
' caller's connection and transaction, cast to their OleDb types, so callers must pass OleDb
' objects. SaveDocumentLinksToHistory reads every matching DOCUMENTS row into a list and closes
' the reader before it inserts anything. It then uses ConvertParentType to give each copied row
' its result-side parent type. SaveAverageResult sets the _calibratorList field before it
' delegates to the overload that takes a Boolean first.
Option Strict On
Option Explicit On 

Imports ValtaRa

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

#Region " Event Processing"

    ''' <summary>
    ''' Raises when the query fails. With no event stored yet, MAX gives NULL and 0 is returned.
    ''' </summary>
    Public Function GetLatestEventCode(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer
        Try
            ' The command object is reused, so it is attached to the caller's connection and
            ' transaction on each call, and the query runs inside that transaction.
            cmdSelectNewEventCode.Connection = CType(connection, OleDb.OleDbConnection)
            cmdSelectNewEventCode.Transaction = CType(transaction, OleDb.OleDbTransaction)
            Dim result As Object = cmdSelectNewEventCode.ExecuteScalar
            ' ExecuteScalar gives Nothing when the query returns no rows at all, and DBNull when
            ' the aggregate has no input; both yield 0.
            If result Is Nothing OrElse TypeOf result Is DBNull Then
                Return 0
            End If
            ' CInt converts wider numeric results such as Decimal, and throws if the value exceeds
            ' the Integer range.
            Return CInt(result)
        Catch
            ' A bare Throw rethrows the original exception and keeps its stack trace.
            Throw
        End Try
    End Function

    'Saves document links to history. Used in Assay event result processing.
    Private Sub SaveDocumentLinksToHistory(ByVal parentCode As Integer, ByVal parentTypeCode As Constants.ParentTypes, ByVal eventCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        'Read docs into a recordset...
        Dim sb As New System.Text.StringBuilder
        ' Only Integer values are concatenated into the SQL. For example, parentCode 42 and an
        ' enum value of 3 give "WHERE PARENTCODE = 42 AND PARENTTYPECODE = 3".
        With sb
            .Append("SELECT CODE, PARENTCODE, PARENTTYPECODE, DESCRIPTION, NAME, SENDTOCALIBRATOR, FILESTOREDINDATABASE ")
            .Append("FROM DOCUMENTS ")
            .Append("WHERE PARENTCODE = ")
            .Append(parentCode)
            .Append(" AND PARENTTYPECODE = ")
            .Append(CInt(parentTypeCode)) 'Constants VALUES!
        End With
        Dim selectDocs As New OleDb.OleDbCommand(sb.ToString, CType(connection, OleDb.OleDbConnection), CType(transaction, OleDb.OleDbTransaction))
        ' The reader is fully consumed and closed before the insert command runs, so no reader is
        ' open on the connection while the inserts execute.
        Dim rs As OleDb.OleDbDataReader = selectDocs.ExecuteReader(CommandBehavior.SingleResult)
        Dim docList As New ArrayList
        While rs.Read
            Dim docLink As New ValleRo.RenleRo.DocumentLink("", CType(rs("CODE"), Integer))
            docLink.DbCode = CType(rs("CODE"), Integer)
            docLink.ParentCode = CType(rs("PARENTCODE"), Integer)
            docLink.ParentType = CType(rs("PARENTTYPECODE"), Constants.ParentTypes)
            ' ToString turns a DBNull into an empty string, and the insert loop turns that back
            ' into DBNull.
            docLink.Description = rs("DESCRIPTION").ToString
            docLink.Name = rs("NAME").ToString
            ' These casts need non-null column values, because CType on DBNull throws
            ' InvalidCastException.
            docLink.SendToCalibrator = CType(rs("SENDTOCALIBRATOR"), Boolean)
            docLink.FileStoredInDatabase = CType(rs("FILESTOREDINDATABASE"), Boolean)
            docList.Add(docLink)
        End While
        rs.Close()
        selectDocs.Dispose()
        ' When no documents match, no insert command is created and nothing is written.
        If docList.Count > 0 Then
            'Insert values into History DB
            Dim insertDocHistory As New OleDb.OleDbCommand
            'With Description replacement
            insertDocHistory.CommandText = "INSERT INTO DOCUMENTS (PARENTCODE, PARENTTYPECODE, NAME, DESCRIPTION, SENDTOCALIBRATOR, STOREDFILE, FILESTOREDINDATABASE) VALUES (?,?,?,?,?,?,?)"
            ' The OleDb provider binds "?" placeholders by position, so the order of this array
            ' must match the column list in the INSERT. The names are used only to look up
            ' parameters in the loop.
            insertDocHistory.Parameters.AddRange(New OleDb.OleDbParameter() { _
                New OleDb.OleDbParameter("PARENTCODE", OleDb.OleDbType.Integer, 4, "PARENTCODE"), _
                New OleDb.OleDbParameter("PARENTTYPECODE", OleDb.OleDbType.Integer, 4, "PARENTTYPECODE"), _
                New OleDb.OleDbParameter("NAME", OleDb.OleDbType.VarWChar, 512, "NAME"), _
                New OleDb.OleDbParameter("DESCRIPTION", OleDb.OleDbType.VarWChar, 512, "DESCRIPTION"), _
                New OleDb.OleDbParameter("SENDTOCALIBRATOR", OleDb.OleDbType.UnsignedTinyInt, 1, "SENDTOCALIBRATOR"), _
                New OleDb.OleDbParameter("STOREDFILE", OleDb.OleDbType.Binary, Integer.MaxValue, "STOREDFILE"), _
                New OleDb.OleDbParameter("FILESTOREDINDATABASE", OleDb.OleDbType.UnsignedTinyInt, 1, "FILESTOREDINDATABASE")})

            insertDocHistory.Connection = CType(connection, OleDb.OleDbConnection)
            insertDocHistory.Transaction = CType(transaction, OleDb.OleDbTransaction)
            For Each fileLink As ValleRo.RenleRo.DocumentLink In docList
                ' Each copy is attached to the event code instead of the original parent.
                insertDocHistory.Parameters("PARENTCODE").Value = eventCode
                ' The parent type read from the table is mapped to its result counterpart; for
                ' example, Assay is stored as ResultAssay.
                insertDocHistory.Parameters("PARENTTYPECODE").Value = CInt(ConvertParentType(CType(fileLink.ParentType, ValtaRa.Constants.ParentTypes)))
                If fileLink.Name IsNot Nothing AndAlso fileLink.Name.Length > 0 Then
                    insertDocHistory.Parameters("NAME").Value = fileLink.Name
                Else
                    insertDocHistory.Parameters("NAME").Value = System.DBNull.Value
                End If
                If Not fileLink.Description Is Nothing AndAlso fileLink.Description.Length > 0 Then
                    insertDocHistory.Parameters("DESCRIPTION").Value = fileLink.Description
                Else
                    insertDocHistory.Parameters("DESCRIPTION").Value = System.DBNull.Value
                End If
                insertDocHistory.Parameters("SENDTOCALIBRATOR").Value = fileLink.SendToCalibrator
                insertDocHistory.Parameters("STOREDFILE").Value = fileLink.FileToStore
                insertDocHistory.Parameters("FILESTOREDINDATABASE").Value = fileLink.FileStoredInDatabase
                ' The same command runs once per link, and each pass overwrites every parameter
                ' value before it executes.
                insertDocHistory.ExecuteNonQuery()
            Next
            insertDocHistory.Dispose()
        End If
    End Sub

    'This method need to convert parent types for sub tables from dbValue to Constants value because
    'parent type code for sub tables not equal primary record type
    Private Function ConvertParentType(ByVal parentType As ValtaRa.Constants.ParentTypes) As ValtaRa.Constants.ParentTypes
        Select Case parentType
            Case Constants.ParentTypes.Assay
                Return Constants.ParentTypes.ResultAssay
            Case Constants.ParentTypes.Sample
                Return Constants.ParentTypes.ResultSample
            Case Constants.ParentTypes.CalibratorGroup
                Return Constants.ParentTypes.ResultCalibratorGroup
            Case Constants.ParentTypes.Calibrator
                Return Constants.ParentTypes.ResultCalibrator
            Case Else
                ' Any parent type without a result counterpart maps to the enum value 0.
                Return CType(0, Constants.ParentTypes)
        End Select
    End Function

    Public Sub SaveAverageResult(ByVal calList As CalibratorList, ByVal EventResult As EventResult, ByVal EventCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)
        ' The field is set before the call so that the overload runs with this calibrator list in
        ' place.
        _calibratorList = calList
        SaveAverageResult(True, EventResult, EventCode, connection, transaction)
    End Sub

#End Region
End Class
