' Reads and maintains small lookup tables of CODE/VALUE rows and unit rows, and decides how an
' entry may be removed given which other tables still hold its code. Friend and Public entry
' points take a Session and pass its OLE DB connection and transaction to private overloads, so
' every command joins the caller's transaction. DeletePickListItem is the central path: per table
' it finds referencing rows through the GetIfPickListIs... queries, then throws
' DeletePickListException listing them, or clears or redirects the references through
' UpdatePickListBaseItem. After that it picks either a hard DELETE or setting REMOVED = 1.
' PickListItemInUse runs the same reference checks without changing any data.
Imports System.Text
Imports ValleRo.RenleRo

Public Class PickListCalls

#Region "UnitPickLists"
  Friend Overloads Shared Function GetPickLists(ByVal sTable As String, ByVal session As Session) As PickListObj()
    Return GetPickLists(sTable, session.DbConnection, session.DbTransaction)
  End Function

  ''' <summary>
  ''' Returns the table's live entries sorted by VALUE; sTable is concatenated straight into the
  ''' statement, so it must be a table name the caller controls.
  ''' </summary>
  Private Overloads Shared Function GetPickLists(ByVal sTable As String, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As PickListObj()

    Dim dbComm As System.Data.IDbCommand
    Dim dbReader As System.Data.IDataReader
    Dim list As New ArrayList
    Dim sel_str As String = "SELECT * FROM " + sTable + " WHERE REMOVED = 0 ORDER BY VALUE"
    dbComm = New System.Data.OleDb.OleDbCommand(sel_str, dbConn, dbTrans)
    ' SingleResult limits the reader to the first result set; the reader and command are closed by
    ' hand, so an exception while reading leaves them open until collected.
    dbReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    While dbReader.Read
      ' The WHERE clause keeps only REMOVED = 0 rows, so every returned object carries a False
      ' removed flag.
      list.Add(New PickListObj(dbReader("VALUE").ToString, CInt(dbReader("CODE")), CBool(dbReader("REMOVED"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    ' ArrayList.ToArray with an element type builds a typed PickListObj array, which is empty (not
    ' Nothing) when no rows match.
    Return CType(list.ToArray(GetType(PickListObj)), PickListObj())
  End Function


  Friend Overloads Shared Function GetUnitLists(ByVal sTable As String, ByVal session As Session) As PickListObj()
    Return GetUnitLists(sTable, session.DbConnection, session.DbTransaction)
  End Function
  ''' <summary>
  ''' Same pattern as GetPickLists, but it reads the SIUNIT column as the display text and keeps no
  ''' ORDER BY, so row order is whatever the provider returns.
  ''' </summary>
  Private Overloads Shared Function GetUnitLists(ByVal sTable As String, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As PickListObj()

    Dim dbComm As System.Data.IDbCommand
    Dim dbReader As System.Data.IDataReader
    Dim list As New ArrayList
    ' Only rows whose QUANTITYCODE equals the fixed code -14 are listed.
    Dim sel_str As String = "SELECT * FROM " + sTable + " WHERE REMOVED = 0 AND QUANTITYCODE =" + CStr(-14)
    dbComm = New System.Data.OleDb.OleDbCommand(sel_str, dbConn, dbTrans)
    dbReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    While dbReader.Read
      list.Add(New PickListObj(dbReader("SIUNIT").ToString, CInt(dbReader("CODE")), CBool(dbReader("REMOVED"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(list.ToArray(GetType(PickListObj)), PickListObj())
  End Function


#End Region

#Region "Config PickLists"

  ''' <summary>
  ''' Tells DeletePickListItem what to do with rows that still reference the entry: NONE refuses (or
  ''' soft-removes), DELETE clears the reference to NULL, REPLACE points it at another code.
  ''' </summary>
  Public Enum Actions As Integer
    NONE = 0
    DELETE = 1
    REPLACE = 2
  End Enum

  ''' <summary>
  ''' Thrown when an entry is still referenced; errFields carries the referencing objects
  ''' (Calibrator, Pos or Model) so the caller can show what blocks the delete.
  ''' </summary>
  <Serializable()> _
  Public Class DeletePickListException
    Inherits ApplicationException

    ''' <summary>
    ''' Deserialization constructor: restores errFields from the "errFields" entry that
    ''' GetObjectData wrote, so the list survives crossing a serialization boundary.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)
      errFields = CType(info.GetValue("errFields", GetType(ArrayList)), ArrayList)
    End Sub

    ''' <summary>
    ''' Starts as an empty list for the parameterless constructor; the deserialization constructor
    ''' replaces it with the stored list.
    ''' </summary>
    Public errFields As New ArrayList 'object list

    ''' <summary>
    ''' Writes errFields under the same key the deserialization constructor reads; the two names
    ''' must stay in step.
    ''' </summary>
    Public Overrides Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.GetObjectData(info, context)
      info.AddValue("errFields", errFields)
    End Sub

    Public Sub New()

    End Sub
  End Class

  ''' <summary>
  ''' Removes one entry from sTable, choosing per table which referencing tables to check and how to
  ''' treat them; tables not listed in the Select do nothing. replaceValue is only read for REPLACE,
  ''' and a value of 0, or one equal to the entry's own code, clears the references to NULL instead
  ''' of redirecting them.
  ''' </summary>
  Public Shared Sub DeletePickListItem(ByVal sTable As String, ByVal PickObj As PickListObj, ByVal session As Session, Optional ByVal deleteReplace As Actions = Actions.NONE, Optional ByVal replaceValue As Integer = 0)

    Select Case sTable
      Case "CALIBHIER"
        Select Case deleteReplace
          Case Actions.NONE
            Dim ex As New DeletePickListException

            ' First check uses notremoved = True, which limits the search to calibrators with
            ' ISNEWEST = 1 and REMOVED = 0; any hit blocks the delete.
            Dim invalidCalibrator() As Calibrator = GetIfPickListIsInCalibratorList("CALIBHIERCODE", PickObj, session, , True)
            If invalidCalibrator.Length <> 0 Then
              ex.errFields.AddRange(invalidCalibrator)
              Throw ex
            End If

            ' Second check uses no filter, so older or removed calibrator rows still count: if any
            ' exist the entry is only flagged REMOVED, keeping their code valid; otherwise the row
            ' is physically deleted.
            Dim objectsFound() As Calibrator = GetIfPickListIsInCalibratorList("CALIBHIERCODE", PickObj, session)
            If objectsFound.Length <> 0 Then
              RemovePickListItem(sTable, PickObj, True, session)

            Else
              DeletePickListTableRow(sTable, PickObj, session)
            End If
          Case Actions.DELETE
          Case Actions.REPLACE
        End Select


      Case "PCONNECT"

        ' Both reference lists are read before the action is applied, so the DELETE and REPLACE
        ' branches know which tables have rows to update.
        Dim projectPos() As Pos = GetIfPickListIsInPositionList("PCONCODE", PickObj, session)
        Dim projectModel() As Model = GetIfPickListIsInModelList("PCONCODE", PickObj, session)

        Select Case deleteReplace
          Case Actions.NONE
            Dim ex As New DeletePickListException

            ' When both positions and models reference the entry, only the positions go into
            ' errFields; the models are listed only when no position does.
            If projectPos.Length <> 0 Or projectModel.Length <> 0 Then
              If projectPos.Length <> 0 Then
                ex.errFields.AddRange(projectPos)
              Else
                ex.errFields.AddRange(projectModel)
              End If
              Throw ex
            End If

          Case Actions.DELETE
            ' UpdatePickListBaseItem throws if no row changes, so each table is updated only when
            ' the earlier query found references.
            If projectPos.Length <> 0 Then
              UpdatePickListBaseItem("POSITION", "PCONCODE", "PCONCODE", PickObj, 0, session)
            End If
            If projectModel.Length <> 0 Then
              UpdatePickListBaseItem("MODEL", "PCONCODE", "PCONCODE", PickObj, 0, session)
            End If

          Case Actions.REPLACE
            If projectPos.Length <> 0 Then
              ' Example: entry code 7 and replaceValue 7 gives SET PCONCODE = NULL WHERE PCONCODE
              ' = 7, because redirecting to the entry being removed would leave the reference
              ' pointing at it.
              If PickObj.DbCode = replaceValue Then
                UpdatePickListBaseItem("POSITION", "PCONCODE", "PCONCODE", PickObj, 0, session)
              Else
                UpdatePickListBaseItem("POSITION", "PCONCODE", "PCONCODE", PickObj, replaceValue, session)
              End If
            End If
            If projectModel.Length <> 0 Then
              If PickObj.DbCode = replaceValue Then
                UpdatePickListBaseItem("MODEL", "PCONCODE", "PCONCODE", PickObj, 0, session)
              Else
                UpdatePickListBaseItem("MODEL", "PCONCODE", "PCONCODE", PickObj, replaceValue, session)
              End If
            End If


        End Select

        ' Runs for every action once references are handled; history rows still hold the code, so
        ' if any exist the entry is only flagged REMOVED, otherwise its row is deleted. This
        ' history helper returns Nothing, not an empty array, when there are no rows, hence the Is
        ' Nothing test.
        Dim objectsFound As Pos() = GetIfPickListIsInPositionHistoryList("PCONCODE", PickObj, session)
        If objectsFound Is Nothing Then
          DeletePickListTableRow(sTable, PickObj, session)
        Else
          RemovePickListItem(sTable, PickObj, True, session)
        End If
      Case "PMEDIUM"
        ' Same flow as PCONNECT but only POSITION is checked for current references, through the
        ' PMEDCODE column.
        Dim mediumPos() As Pos = GetIfPickListIsInPositionList("PMEDCODE", PickObj, session)

        Select Case deleteReplace
          Case Actions.NONE
            Dim ex As New DeletePickListException

            If mediumPos.Length <> 0 Then
              ex.errFields.AddRange(mediumPos)
              Throw ex
            End If
          Case Actions.DELETE
            If mediumPos.Length <> 0 Then
              UpdatePickListBaseItem("POSITION", "PMEDCODE", "PMEDCODE", PickObj, 0, session)
            End If

          Case Actions.REPLACE
            If mediumPos.Length <> 0 Then
              If PickObj.DbCode = replaceValue Then
                UpdatePickListBaseItem("POSITION", "PMEDCODE", "PMEDCODE", PickObj, 0, session)
              Else
                UpdatePickListBaseItem("POSITION", "PMEDCODE", "PMEDCODE", PickObj, replaceValue, session)
              End If
            End If
        End Select

        Dim objectsFound As Pos() = GetIfPickListIsInPositionHistoryList("PMEDCODE", PickObj, session)
        If objectsFound Is Nothing Then
          DeletePickListTableRow(sTable, PickObj, session)
        Else
          RemovePickListItem(sTable, PickObj, True, session)
        End If

      Case "SIGNSTATUS"

        Select Case deleteReplace
          Case Actions.NONE
            ' Signature status entries never block deletion: referenced entries are soft-removed
            ' so existing signatures keep a valid code, and unreferenced ones are deleted.
            Dim objectsFound() As Signature = GetIfPickListIsInSignature("SIGNSTATUSCODE", PickObj, session)
            If objectsFound.Length <> 0 Then
              RemovePickListItem(sTable, PickObj, True, session)
            Else
              DeletePickListTableRow(sTable, PickObj, session)
            End If
          Case Actions.DELETE
          Case Actions.REPLACE
        End Select

      Case "LOGDESCTEMPLATE"
        Select Case deleteReplace
          Case Actions.NONE
            ' Template entries are deleted without any reference check.
            DeletePickListTableRow(sTable, PickObj, session)
          Case Actions.DELETE
          Case Actions.REPLACE
        End Select

      Case "MEASUNIT"
        Select Case deleteReplace
          Case Actions.NONE
            ' Any failure of the delete, such as a database constraint on a unit still in use, is
            ' turned into a user-facing message whose localized text falls back to the English
            ' default given here.
            Try
              DeletePickListTableRow(sTable, PickObj, session)
            Catch e As Exception
              Dim msg As String = session.UIText.GetuniversalText("DeleteUnit", "The selected unit is in use and can not be deleted!")
              Throw New ValleRo.BxErrorMessageException(msg)
            End Try
          Case Actions.DELETE
          Case Actions.REPLACE
        End Select

    End Select

  End Sub

  ''' <summary>
  ''' Physically deletes the row with the entry's CODE. Unlike the update helpers it does not check
  ''' the affected row count, so a missing row passes silently; provider errors are wrapped in
  ''' BxInvalidOperationExeption.
  ''' </summary>
  Private Overloads Shared Sub DeletePickListTableRow(ByVal sTable As String, ByVal PickObj As PickListObj, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    strSQLbuilder.Append("DELETE FROM " + sTable + "")
    strSQLbuilder.Append(" WHERE CODE= " + CType(PickObj.DbCode, String) + "")

    Dim _dbComm As IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Try
      _dbComm.ExecuteNonQuery()

    Catch ex As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(ex)
    Finally
      _dbComm.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Soft delete or restore: sets REMOVED to 1 or 0 for the entry's CODE. Zero affected rows raises
  ''' InvalidOperationException, which is not wrapped because only OleDbException is caught.
  ''' </summary>
  Private Overloads Shared Sub RemovePickListItem(ByVal sTable As String, ByVal PickObj As PickListObj, ByVal SetAsRemoved As Boolean, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    If SetAsRemoved = True Then
      strSQLbuilder.Append("UPDATE " + sTable + " SET REMOVED = 1")
    Else
      strSQLbuilder.Append("UPDATE " + sTable + " SET REMOVED = 0")
    End If
    strSQLbuilder.Append(" WHERE CODE= " + CType(PickObj.DbCode, String) + "")

    Dim _dbComm As IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Try
      If _dbComm.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
    Catch ex As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(ex)
    Finally
      _dbComm.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Renames an entry. OLE DB binds parameters by position, so the single added parameter fills the
  ''' one ? placeholder regardless of its name; the code is inlined as text.
  ''' </summary>
  Public Overloads Shared Sub UpdatePickListItem(ByVal sTable As String, ByVal PickObj As PickListObj, ByVal editedValue As String, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    strSQLbuilder.Append("UPDATE " + sTable + " SET VALUE = ?")
    strSQLbuilder.Append(" WHERE CODE= " + CType(PickObj.DbCode, String) + "")
    Dim _dbComm As New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Dim Parameteredit As New System.Data.OleDb.OleDbParameter("sText", System.Data.OleDb.OleDbType.VarWChar)
    Parameteredit.Value = editedValue
    _dbComm.Parameters.Add(Parameteredit)
    Try
      If _dbComm.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
    Catch ex As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(ex)
    Finally
      _dbComm.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Both placeholders, SIUNIT and UNITNAME, are filled from the same editedValue, bound in the
  ''' order they are added; the declared sizes are 16 and 64 characters.
  ''' </summary>
  Public Overloads Shared Sub UpdateUnitListItem(ByVal sTable As String, ByVal PickObj As PickListObj, ByVal editedValue As String, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    strSQLbuilder.Append("UPDATE " + sTable + " SET SIUNIT = ?, UNITNAME = ?")
    strSQLbuilder.Append(" WHERE CODE= " + CType(PickObj.DbCode, String) + "")
    Dim _dbComm As New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Dim ParameterSIunit As New System.Data.OleDb.OleDbParameter("SIUNIT", System.Data.OleDb.OleDbType.VarWChar, 16, "SIUNIT")
    ParameterSIunit.Value = editedValue
    _dbComm.Parameters.Add(ParameterSIunit)
    Dim ParameterUnitName As New System.Data.OleDb.OleDbParameter("UNITNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "UNITNAME")
    ParameterUnitName.Value = editedValue
    _dbComm.Parameters.Add(ParameterUnitName)

    Try
      If _dbComm.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
    Catch ex As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(ex)
    Finally
      _dbComm.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Rewrites every row of sTable whose WhereColumn equals the entry's code. editedValue 0 is
  ''' treated as "no value" and writes NULL; for example SetColumn PMEDCODE, code 3, value 9 gives
  ''' SET PMEDCODE = 9 WHERE PMEDCODE = 3.
  ''' </summary>
  Public Overloads Shared Sub UpdatePickListBaseItem(ByVal sTable As String, ByVal SetColumn As String, ByVal WhereColumn As String, ByVal PickObj As PickListObj, ByVal editedValue As Integer, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    If editedValue = 0 Then
      strSQLbuilder.Append("UPDATE " + sTable + " SET " + SetColumn + " = NULL")
    Else
      strSQLbuilder.Append("UPDATE " + sTable + " SET " + _
                              SetColumn + " = " + editedValue.ToString + "")
    End If
    strSQLbuilder.Append(" WHERE " + WhereColumn + " = " + CType(PickObj.DbCode, String) + "")

    Dim _dbComm As IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Try
      ' A count below 1 means nothing referenced the code; callers avoid this by first confirming
      ' references exist.
      If _dbComm.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
    Catch ex As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(ex)
    Finally
      _dbComm.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Adds a blank, not-removed entry with an empty Unicode VALUE; no CODE is supplied in the
  ''' insert, and the new row's code is not returned to the caller.
  ''' </summary>
  Public Shared Sub NewPickListItem(ByVal sTable As String, ByVal session As Session)

    Dim strSQLbuilder As New Text.StringBuilder
    strSQLbuilder.Append("INSERT INTO " + sTable + " (VALUE,REMOVED) VALUES (N'',0) ")

    Dim _dbComm As IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, session.DbConnection, session.DbTransaction)
    Try
      If _dbComm.ExecuteNonQuery() < 1 Then Throw New InvalidOperationException
    Catch sqlEx As System.Data.OleDb.OleDbException
      Throw New ValleRo.BxInvalidOperationExeption(sqlEx)
    Finally
      _dbComm.Dispose()
    End Try
  End Sub


  ''' <summary>
  ''' Lists calibrators whose sColumn holds the entry's code. The two flags are not combined:
  ''' isNewest True adds only ISNEWEST = 1 and ignores notremoved, while notremoved alone adds both
  ''' ISNEWEST = 1 and REMOVED = 0.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListIsInCalibratorList(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal session As Session, Optional ByVal isNewest As Boolean = False, Optional notremoved As Boolean = False) As Calibrator()
    Return GetIfPickListIsInCalibratorList(sColumn, PickObj, session.DbConnection, session.DbTransaction, isNewest, notremoved)
  End Function

  Private Overloads Shared Function GetIfPickListIsInCalibratorList(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction, Optional ByVal isNewest As Boolean = False, Optional ByVal notremoved As Boolean = False) As Calibrator()

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT CODE, SERNO ")
    strSQLbuilder.Append(" FROM CALIBRATOR ")
    If isNewest = True Then
      strSQLbuilder.Append(" WHERE " + sColumn + " = " + CType(PickObj.DbCode, String) + " AND ISNEWEST = 1")
    ElseIf notremoved = True Then
      strSQLbuilder.Append(" WHERE " + sColumn + " = " + CType(PickObj.DbCode, String) + " AND ISNEWEST = 1 AND REMOVED = 0")
    Else
      strSQLbuilder.Append(" WHERE " + sColumn + " = " + CType(PickObj.DbCode, String) + " ")
    End If
    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim CalibratorList As ArrayList = New ArrayList
    While dbReader.Read
      CalibratorList.Add(New Calibrator(dbReader("SERNO").ToString, CInt(dbReader("CODE"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(CalibratorList.ToArray(GetType(Calibrator)), Calibrator())

  End Function

  ''' <summary>
  ''' Lists signatures whose sColumn holds the entry's code, as Signature objects built from
  ''' SIGNTIME and CODE; the result is empty, never Nothing, when none match.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListIsInSignature(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal session As Session) As Signature()
    Return GetIfPickListIsInSignature(sColumn, PickObj, session.DbConnection, session.DbTransaction)
  End Function

  Private Overloads Shared Function GetIfPickListIsInSignature(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As Signature()

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT CODE, SIGNTIME FROM SIGNATURE WHERE ")
    strSQLbuilder.Append(sColumn)
    strSQLbuilder.Append(" = ")
    strSQLbuilder.Append(PickObj.DbCode)
    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim SignatureList As ArrayList = New ArrayList
    While dbReader.Read
      SignatureList.Add(New Signature(dbReader("SIGNTIME").ToString, CInt(dbReader("CODE"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(SignatureList.ToArray(GetType(Signature)), Signature())

  End Function

  ''' <summary>
  ''' Lists POSITION rows whose sColumn holds the entry's code, as Pos objects of POSID and POSCODE;
  ''' the result is empty rather than Nothing when none match.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListIsInPositionList(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal session As Session) As Pos()
    Return GetIfPickListIsInPositionList(sColumn, PickObj, session.DbConnection, session.DbTransaction)
  End Function

  Private Overloads Shared Function GetIfPickListIsInPositionList(ByVal sColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As Pos()

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT POSCODE, POSID ")
    strSQLbuilder.Append(" FROM POSITION ")
    strSQLbuilder.Append(" WHERE " + sColumn + " = " + CType(PickObj.DbCode, String) + " ")

    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim PositionList As ArrayList = New ArrayList
    While dbReader.Read
      PositionList.Add(New Pos(dbReader("POSID").ToString, CInt(dbReader("POSCODE"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(PositionList.ToArray(GetType(Pos)), Pos())

  End Function

  ''' <summary>
  ''' Looks for the code in position history joined to event history; whereColumn is unqualified, so
  ''' it must name a column that is unambiguous across both tables.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListIsInPositionHistoryList(ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal session As Session) As Pos()
    Return GetIfPickListIsInPositionHistoryList(whereColumn, PickObj, session.DbConnection, session.DbTransaction)
  End Function

  Private Overloads Shared Function GetIfPickListIsInPositionHistoryList(ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As Pos()

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT     EVENTHISTORY.POSCODE, POSITIONHISTORY.NAME ")
    strSQLbuilder.Append("FROM         POSITIONHISTORY INNER JOIN ")
    strSQLbuilder.Append("EVENTHISTORY ON POSITIONHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE ")
    strSQLbuilder.Append(" WHERE " + whereColumn + " = " + CType(PickObj.DbCode, String) + " ")

    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim PositionList As ArrayList = New ArrayList
    Dim i As Integer
    While dbReader.Read
      ' A history row may have no POSCODE; it is stored as 0 rather than failing the integer
      ' conversion.
      If dbReader("POSCODE") Is DBNull.Value Then
        i = 0
      Else
        i = CInt(dbReader("POSCODE"))
      End If
      PositionList.Add(New Pos(dbReader("NAME").ToString, i))
    End While
    dbReader.Close()
    dbComm.Dispose()

    ' Unlike the other lookups this returns Nothing for no rows, and both DeletePickListItem and
    ' PickListItemInUse rely on that to mean "no history".
    If PositionList.Count > 0 Then
      Return CType(PositionList.ToArray(GetType(Pos)), Pos())
    Else
      Return Nothing
    End If

  End Function


  ''' <summary>
  ''' Lists MODEL rows whose whereColumn holds the entry's code, as Model objects of ID and CODE;
  ''' empty when none match.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListIsInModelList(ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal session As Session) As Model()
    Return GetIfPickListIsInModelList(whereColumn, PickObj, session.DbConnection, session.DbTransaction)
  End Function

  Private Overloads Shared Function GetIfPickListIsInModelList(ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As Model()

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT CODE, ID ")
    strSQLbuilder.Append(" FROM MODEL ")
    strSQLbuilder.Append(" WHERE " + whereColumn + " = " + CType(PickObj.DbCode, String) + " ")

    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim ModelList As ArrayList = New ArrayList
    While dbReader.Read
      ModelList.Add(New Model(dbReader("ID").ToString, CInt(dbReader("CODE"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(ModelList.ToArray(GetType(Model)), Model())

  End Function

  ''' <summary>
  ''' Generic usage check returning the CODE of each row in sTable whose whereColumn equals the
  ''' entry's code, as boxed integers; an empty list means unused.
  ''' </summary>
  Friend Overloads Shared Function GetIfPickListValueIsUsed(ByVal sTable As String, ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal session As Session) As ArrayList
    Return GetIfPickListValueIsUsed(sTable, whereColumn, PickObj, session.DbConnection, session.DbTransaction)
  End Function

  Private Overloads Shared Function GetIfPickListValueIsUsed(ByVal sTable As String, ByVal whereColumn As String, ByVal PickObj As PickListObj, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ArrayList

    Dim strSQLbuilder As New Text.StringBuilder

    strSQLbuilder.Append("SELECT CODE FROM ")
    strSQLbuilder.Append(sTable)
    strSQLbuilder.Append(" WHERE " + whereColumn + " = " + CType(PickObj.DbCode, String))

    Dim dbComm As System.Data.IDbCommand = New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim ValueList As ArrayList = New ArrayList
    While dbReader.Read
      ValueList.Add(CInt(dbReader("CODE")))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return ValueList

  End Function

  ''' <summary>
  ''' Answers whether an entry is referenced, selected by a numeric list index rather than a table
  ''' name; it mirrors DeletePickListItem's checks, except that CALIBHIER counts every calibrator
  ''' row. Indexes outside 0 to 5 leave result at its default False.
  ''' </summary>
  Public Overloads Shared Function PickListItemInUse(ByVal dbCode As Integer, ByVal PickObj As PickListObj, _
                                                     ByVal session As Session) As Boolean
    Dim result As Boolean

    Select Case dbCode
      Case 0 ' CALIBHIER
        result = GetIfPickListIsInCalibratorList("CALIBHIERCODE", PickObj, session, , False).Length > 0
      Case 2 ' PCONNECT
        result = GetIfPickListIsInPositionList("PCONCODE", PickObj, session).Length > 0 _
        Or GetIfPickListIsInModelList("PCONCODE", PickObj, session).Length > 0 _
        Or Not GetIfPickListIsInPositionHistoryList("PCONCODE", PickObj, session) Is Nothing
      Case 1 ' PMEDIUM
        result = GetIfPickListIsInPositionList("PMEDCODE", PickObj, session).Length > 0 _
        Or Not GetIfPickListIsInPositionHistoryList("PMEDCODE", PickObj, session) Is Nothing
      Case 3 ' SIGNSTATUS
        result = GetIfPickListIsInSignature("SIGNSTATUSCODE", PickObj, session).Length > 0
      Case 4 ' LOG-TEMPLATE
        result = False
      Case 5 ' MEASUNIT
        ' A unit counts as used if any current entity, entity history or model range row refers to
        ' it through RANGEUNITCODE.
        result = GetIfPickListValueIsUsed("ENTITY", "RANGEUNITCODE", PickObj, session).Count > 0 _
        Or GetIfPickListValueIsUsed("ENTITYHISTORY", "RANGEUNITCODE", PickObj, session).Count > 0 _
        Or GetIfPickListValueIsUsed("MODRANGE", "RANGEUNITCODE", PickObj, session).Count > 0
    End Select
    Return result
  End Function

#End Region

End Class
