Imports System.Text
Imports ValleRo

Partial Public Class DbhDBConversion
  Inherits DbhBase
#Region " Private variables "

#End Region

#Region " CONVERSION "

#Region " ConvertToVersion_1_23 "
  Private Sub ConvertToVersion_1_23(ByVal connection As System.Data.OleDb.OleDbConnection, _
                               ByVal transaction As System.Data.OleDb.OleDbTransaction)
    Dim sbSql As New StringBuilder()

    Try
      If (Helpers.IsOracle) Then
        'Add the BCPIK and CUTTYPE fields to the DOWNLOAD table
        sbSql.Length = 0
        sbSql.Append("ALTER TABLE DOWNLOAD ADD BCPIK CLOB")
        Me.ExecuteConversionSentence(sbSql.ToString, connection, transaction)

        sbSql.Length = 0
        sbSql.Append("ALTER TABLE DOWNLOAD ADD CUTTYPE NUMBER(3) DEFAULT " & 1.ToString)
        Me.ExecuteConversionSentence(sbSql.ToString, connection, transaction)
      Else
        'Add the BCPIK and CUTTYPE fields to the DOWNLOAD table
        sbSql.Length = 0
        sbSql.Append("ALTER TABLE DOWNLOAD ADD BCPIK ntext")
        Me.ExecuteConversionSentence(sbSql.ToString, connection, transaction)

        sbSql.Length = 0
        ' WITH VALUES makes SQL Server set existing rows to 1, as Oracle does; tinyint also stops
        ' at 255, NUMBER(3) at 999.
        sbSql.Append("ALTER TABLE DOWNLOAD ADD CUTTYPE tinyint DEFAULT " & 1.ToString & " WITH VALUES")
        Me.ExecuteConversionSentence(sbSql.ToString, connection, transaction)
      End If

      ' Reached only after both statements succeed; any failure skips it and is rethrown.
      _updateProgressBar(25)

    Catch
      Throw
    End Try

  End Sub
#End Region

#End Region

End Class
