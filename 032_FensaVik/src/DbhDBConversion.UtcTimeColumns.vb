' Adds six UTC time columns across five tables as one schema conversion step, sending each ALTER
' TABLE statement in turn through ExecuteConversionSentence on the caller's connection and
' transaction.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.OleDb

Imports ValleRo

Partial Public Class DbhDBConversion
    Inherits DbhBase

    Private Sub ConvertToVersion_1_30(ByVal connection As OleDbConnection,
                                       ByVal transaction As OleDbTransaction)
        Dim sb As New Text.StringBuilder
        Try
            Dim sTimeType As String
            ' The column type follows the database dialect: Oracle gets DATE, which holds both
            ' date and time, and any other database gets datetime.
            If Helpers.IsOracle Then
                sTimeType = "DATE"
            Else
                sTimeType = "datetime"
            End If

            ' The builder is cleared before each statement; without this the second ALTER would
            ' still contain the text of the first.
            sb.Length = 0
            sb.Append("ALTER TABLE CALREPEATHISTORY ADD SAVEUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)

            sb.Length = 0
            sb.Append("ALTER TABLE DBLOG ADD LOGUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)

            sb.Length = 0
            sb.Append("ALTER TABLE DBLOG ADD REVIEWUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)

            sb.Length = 0
            sb.Append("ALTER TABLE DEVICE ADD STATUSUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)

            sb.Length = 0
            sb.Append("ALTER TABLE POSITION ADD STATUSUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)


            sb.Length = 0
            sb.Append("ALTER TABLE SIGNATURE ADD SIGNUTCTIME " & sTimeType)
            ExecuteConversionSentence(sb.ToString(), connection, transaction)

        Catch ex As Exception
            ' Rethrowing keeps the original stack trace and hands the failure to the caller, which
            ' owns the transaction.
            Throw
        End Try
    End Sub

End Class
