Imports System.Text
Imports AldeNex.LogEvent
Imports AldeNex.Aux
Imports TalbedexAppData.Def.ATE

Partial Public Class DbhDBConversion
  Inherits DbhBase


#Region " Private Variables "
#End Region

#Region " Functions for convert standard ranges "
  ''' <summary>
  ''' Builds one STDRANGE row. sValues is appended verbatim after "VALUES (" and must supply all 26
  ''' columns in the listed order. The range name is not inlined but bound to the "VALUEPARAM"
  ''' parameter.
  ''' </summary>
  Private Sub StdRangeAdd(ByVal sValues As String, ByVal sRangeName As String, _
         ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
    Dim auxSql As StringBuilder = New StringBuilder
    Dim sqlSentence As StringBuilder = New StringBuilder

    auxSql.Append("INSERT INTO STDRANGE (MODULEMODELCODE,CALIBRATORMODELCODE,RANGENAME,QUANTITYCODE,")
    auxSql.Append("DIOMCODE,RANGE0,RANGE100,RANGEUNITCODE,PTYPECODE,TEMPSCALECODE,STYPECODE,WIRECOUNTCODE,")
    auxSql.Append("RJMODECODE,MINOPTEMP,MAXOPTEMP,MINREFTEMP,MAXREFTEMP,TEMPCOEFF,TEMPCOEFFRESOLUTION,")
    auxSql.Append("TEMPUNITCODE,BASEERROR,BASEERRORRESOLUTION,RELATIVEERROR,RELATIVEERRORRESOLUTION,")
    auxSql.Append("SUPERPOSMETHODCODE,SPECFORMCODE) VALUES (")

    With sqlSentence
      .Append(auxSql.ToString)
      .Append(sValues)
      .Append(")")
    End With

    ExecuteConversionSentenceWithParameter(sqlSentence.ToString, "VALUEPARAM", sRangeName, connection, transaction)
  End Sub

  ''' <summary>
  ''' Inserts one MODRANGE row for every record cmdGetETModules returns. If it returns nothing, no
  ''' rows are added.
  ''' </summary>
  Private Sub ModRangeAdd(ByVal sValues As String, ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
    Dim readerRanges As IDataReader = Nothing
    ' The command must use the caller's connection and transaction so that the reads and inserts
    ' belong to the same unit of work.
    Me.cmdGetETModules.Connection = connection
    Me.cmdGetETModules.Transaction = transaction
    Dim strSqlList As New ArrayList
    Dim strSql As String
    Dim sqlBase As StringBuilder
    Dim sqlRange As StringBuilder

    ' Statements are only collected while the reader is open. They run after it is closed, so no
    ' insert executes on the same connection while the reader is still active.
    Try
      readerRanges = cmdGetETModules.ExecuteReader(CommandBehavior.SingleResult)

      sqlBase = New StringBuilder
      sqlBase.Length = 0
      With sqlBase
        .Append("INSERT INTO MODRANGE (CALMODULECODE,RANGENAME,ISMANUFSPEC,QUANTITYCODE,")
        .Append("DIOMCODE,RANGE0,RANGE100,RANGEUNITCODE,TEMPSCALECODE,STYPECODE,WIRECOUNTCODE,MINOPTEMP,")
        .Append("MAXOPTEMP,MINREFTEMP,MAXREFTEMP,TEMPCOEFF,TEMPCOEFFRESOLUTION,TEMPUNITCODE,BASEERROR,")
        .Append("BASEERRORRESOLUTION,RELATIVEERROR,RELATIVEERRORRESOLUTION,SUPERPOSMETHODCODE,SPECFORMCODE) VALUES (")
      End With

      sqlRange = New StringBuilder
      While readerRanges.Read
        ' Cleared on each pass so every statement holds exactly one row.
        sqlRange.Length = 0
        With sqlRange
          .Append(sqlBase.ToString)
          ' The module CODE fills CALMODULECODE. sValues must therefore begin with a comma and
          ' supply the remaining 23 columns.
          .Append(CType(readerRanges, IDataRecord)("CODE").ToString)
          .Append(sValues)
          .Append(")")
        End With
        strSqlList.Add(sqlRange.ToString)
      End While

    Finally
      If readerRanges IsNot Nothing Then
        readerRanges.Close()
      End If
    End Try

    ' This runs only if reading finished without error. An exception while reading leaves the list
    ' unexecuted.
    For Each strSql In strSqlList
      ExecuteConversionSentence(strSql, connection, transaction)
    Next
  End Sub
#End Region

#Region " Functions for the conversion to version 1.13 "
  ' "RELATIVEERROR" and "RELATIVEERRORRESOLUTION" fields have to be NULL 
  ' for (STDRANGE.MODULEMODELCODE = -500 AND STDRANGE.STYPECODE = -6 AND STDRANGE.RANGE0 = -200 AND STDRANGE.RANGE100 = 0) OR
  ' for (MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE (CALMODULE.MODMODELCODE = -500 AND MODRANGE.STYPECODE = -6 AND MODRANGE.RANGE0 = -200 AND MODRANGE.RANGE100 = 0))
  ' Eliminate "RJMODECODE" for ranges with sensor family kind of RTD
  ' "RANGEUNITCODE" has to be changed for ranges with module model kind "Power Supply and Generator"
  ' "RANGEUNITCODE" has to be changed in the entity tables for entities with category "Indicators in Panel"
  Private Sub ConvertToVersion_1_13(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
    Try
      Dim sqlSentence As New StringBuilder

      ' Delete the exclusions for table "CALPROCEDURE" in table "REPORTEXCLUDE"
      ' This exclusion is removed in order to allow delete a calibration required by a procedure
      sqlSentence.Length = 0
      With sqlSentence
        .Append("DELETE FROM REPORTEXCLUDE WHERE ")
        .Append("((TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'CALSTRATCODE') ")
        .Append("OR (TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'ERRORTYPECODE'))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' Eliminate "RJMODECODE" for ranges with sensor family kind of RTD
      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE STDRANGE SET RJMODECODE = NULL WHERE STDRANGE.CODE IN ")
        .Append("(SELECT STDRANGE.CODE FROM STDRANGE INNER JOIN ")
        .Append("SENSORTYPE ON STDRANGE.STYPECODE = SENSORTYPE.CODE ")
        .Append("WHERE (SENSORTYPE.SENSORFAMILYCODE = -1))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE MODRANGE SET RJMODECODE = NULL WHERE MODRANGE.CODE IN ")
        .Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
        .Append("SENSORTYPE ON MODRANGE.STYPECODE = SENSORTYPE.CODE ")
        .Append("WHERE (SENSORTYPE.SENSORFAMILYCODE = -1))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' "RELATIVEERROR" and "RELATIVEERRORRESOLUTION" fields have to be NULL in "STDRANGE"
      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE STDRANGE SET RELATIVEERROR = NULL, RELATIVEERRORRESOLUTION = NULL ")
        .Append("WHERE (STDRANGE.MODULEMODELCODE = -500 AND STDRANGE.STYPECODE = -6 AND ")
        .Append("STDRANGE.RANGE0 = -200 AND STDRANGE.RANGE100 = 0)")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' "RELATIVEERROR" and "RELATIVEERRORRESOLUTION" fields have to be NULL in "MODRANGE"
      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE MODRANGE SET RELATIVEERROR = NULL, RELATIVEERRORRESOLUTION = NULL ")
        .Append("WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
        .Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
        .Append("(CALMODULE.MODMODELCODE = -500 AND MODRANGE.STYPECODE = -6 AND ")
        .Append("MODRANGE.RANGE0 = -200 AND MODRANGE.RANGE100 = 0))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' Relative error of the 0 to 850 ranges in table "STDRANGE"
      sqlSentence.Length = 0
      With sqlSentence
        ' The same filter is repeated for each of the four module models (-500, -700, -800,
        ' -9000). A model added here must also be added to the MODRANGE statement.
        .Append("UPDATE STDRANGE SET RELATIVEERROR = 0.025, RELATIVEERRORRESOLUTION = 3 WHERE")
        .Append("(STDRANGE.MODULEMODELCODE = -500 AND STDRANGE.STYPECODE = -6 AND STDRANGE.DIOMCODE = -2 ")
        .Append("AND STDRANGE.RANGE0 = 0 AND STDRANGE.RANGE100 = 850) OR ")
        .Append("(STDRANGE.MODULEMODELCODE = -700 AND STDRANGE.STYPECODE = -6 AND STDRANGE.DIOMCODE = -2 ")
        .Append("AND STDRANGE.RANGE0 = 0 AND STDRANGE.RANGE100 = 850) OR ")
        .Append("(STDRANGE.MODULEMODELCODE = -800 AND STDRANGE.STYPECODE = -6 AND STDRANGE.DIOMCODE = -2 ")
        .Append("AND STDRANGE.RANGE0 = 0 AND STDRANGE.RANGE100 = 850) OR ")
        .Append("(STDRANGE.MODULEMODELCODE = -9000 AND STDRANGE.STYPECODE = -6 AND STDRANGE.DIOMCODE = -2 ")
        .Append("AND STDRANGE.RANGE0 = 0 AND STDRANGE.RANGE100 = 850)")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' Relative error of the 0 to 850 ranges in table "MODRANGE"
      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE MODRANGE SET RELATIVEERROR = 0.025, RELATIVEERRORRESOLUTION = 3 ")
        ' MODRANGE has no model code of its own, so the model is reached through CALMODULE.
        .Append("WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
        .Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
        .Append("WHERE (CALMODULE.MODMODELCODE = -500 AND MODRANGE.STYPECODE = -6 AND ")
        .Append("MODRANGE.DIOMCODE = -2 AND MODRANGE.RANGE0 = 0 AND MODRANGE.RANGE100 = 850) OR ")
        .Append("(CALMODULE.MODMODELCODE = -700 AND MODRANGE.STYPECODE = -6 AND ")
        .Append("MODRANGE.DIOMCODE = -2 AND MODRANGE.RANGE0 = 0 AND MODRANGE.RANGE100 = 850) OR ")
        .Append("(CALMODULE.MODMODELCODE = -800 AND MODRANGE.STYPECODE = -6 AND ")
        .Append("MODRANGE.DIOMCODE = -2 AND MODRANGE.RANGE0 = 0 AND MODRANGE.RANGE100 = 850) OR ")
        .Append("(CALMODULE.MODMODELCODE = -9000 AND MODRANGE.STYPECODE = -6 AND ")
        .Append("MODRANGE.DIOMCODE = -2 AND MODRANGE.RANGE0 = 0 AND MODRANGE.RANGE100 = 850))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' "RANGEUNITCODE" has to be changed in the standard ranges for module model kind "Power Supply and Generator"
      sqlSentence.Length = 0
      With sqlSentence
        ' Only rows still holding unit -4 are changed, so running this step a second time changes
        ' nothing.
        .Append("UPDATE STDRANGE SET RANGEUNITCODE = -3 ")
        .Append("WHERE (STDRANGE.RANGEUNITCODE = -4 AND MODULEMODELCODE = -400) OR ")
        .Append("(STDRANGE.RANGEUNITCODE = -4 AND MODULEMODELCODE = -430)")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' "RANGEUNITCODE" has to be changed in the calibration ranges for module model kind "Power Supply and Generator"
      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE MODRANGE SET RANGEUNITCODE = -3 WHERE MODRANGE.CODE IN ")
        .Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
        .Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
        .Append("WHERE (MODRANGE.RANGEUNITCODE = -4 AND CALMODULE.MODMODELCODE = -400) OR ")
        .Append("(MODRANGE.RANGEUNITCODE = -4 AND CALMODULE.MODMODELCODE = -430))")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      ' "RANGEUNITCODE" has to be changed in the entity tables for entities with category "Indicators in Panel"
      sqlSentence.Length = 0
      With sqlSentence
        ' This runs regardless of the current unit. ENTITYHISTORY is given the same value so
        ' history rows agree with ENTITY.
        .Append("UPDATE ENTITY SET RANGEUNITCODE = -105 ")
        .Append("WHERE (CATEGORYCODE = -6)")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      sqlSentence.Length = 0
      With sqlSentence
        .Append("UPDATE ENTITYHISTORY SET RANGEUNITCODE = -105 ")
        .Append("WHERE (CATEGORYCODE = -6)")
      End With
      ExecuteConversionSentence(sqlSentence.ToString, connection, transaction)

      sqlSentence.Length = 0

      ' Progress is reported only after every statement has succeeded. On failure, nothing is
      ' reported.
      _updateProgressBar.Invoke(3)
    Catch ex As Exception
      Throw
    End Try
  End Sub
#End Region

End Class
