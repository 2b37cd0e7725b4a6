' Builds the next identifier for one tag type by reading its prefix, run number and suffix from a
' table row and then running an update for the same code. The read and the update run in one
' serializable transaction on a dedicated connection, so they commit or roll back together.
' Callers get the joined tag, an empty string when no row exists or the update fails, or Nothing
' when the read fails.
Imports System.Data
Imports System.Data.OleDb

Partial Public Class DbhObjectTag

    ''' <summary>
    ''' Its integer value is the CODE parameter for both commands, so it selects the row that is
    ''' read and updated.
    ''' </summary>
    Private _tagType As ValleRo.ObjectTag.Types
    Private separateDbConnection As OleDb.OleDbConnection

    Public Function GenerateNextTag() As String

        Dim resultTag As String = Nothing

        If Me.separateDbConnection.State <> ConnectionState.Open Then
            Me.separateDbConnection.Open()
        End If

        Dim trans As IDbTransaction = Me.separateDbConnection.BeginTransaction(IsolationLevel.Serializable)

        Try

            Me.cmdGetObjectTag.Connection = Me.separateDbConnection
            Me.cmdGetObjectTag.Transaction = CType(trans, OleDbTransaction)

            Dim reader As IDataReader = Nothing

            Try

                Me.cmdGetObjectTag.Parameters("CODE").Value = CInt(Me._tagType)
                reader = Me.cmdGetObjectTag.ExecuteReader(CommandBehavior.SingleResult)

                If reader.Read() Then

                    Dim prefix As String = Nothing
                    Dim runnumber As String = Nothing
                    Dim suffix As String = Nothing

                    If Not TypeOf reader("PREFIX") Is DBNull Then
                        prefix = CType(reader("PREFIX"), String)
                    End If
                    If Not TypeOf reader("RUNNUMBER") Is DBNull Then
                        runnumber = CType(reader("RUNNUMBER"), String)
                    End If
                    If Not TypeOf reader("SUFFIX") Is DBNull Then
                        suffix = CType(reader("SUFFIX"), String)
                    End If
                    ' VB's & treats Nothing as empty; for example, prefix "A", run number "0042"
                    ' and a DBNull suffix give "A0042".
                    resultTag = prefix & runnumber & suffix

                Else
                    ' Evtl. lives this kind of tag not (yet) in the table ObjectTag 
                    resultTag = ""
                End If

            Catch ex As OleDbException
                ' After a read failure resultTag stays Nothing, so the update is skipped and
                ' Nothing is returned.
                Console.WriteLine(ex.Message)
            Finally
                If Not (reader Is Nothing) Then
                    reader.Close()
                End If
            End Try

            ' An empty or missing tag skips the update, and the Finally block rolls the open
            ' transaction back.
            If Not (resultTag Is Nothing) AndAlso resultTag.Length > 0 Then

                Try

                    Me.cmdUpdateRunnumber.Connection = Me.separateDbConnection
                    Me.cmdUpdateRunnumber.Transaction = CType(trans, OleDbTransaction)
                    Me.cmdUpdateRunnumber.Parameters("CODE").Value = CInt(Me._tagType)
                    Me.cmdUpdateRunnumber.ExecuteNonQuery()

                    ' end of transaction
                    trans.Commit()
                    ' Clearing trans keeps the Finally block from rolling back a committed
                    ' transaction.
                    trans = Nothing

                Catch ex As OleDbException

                    resultTag = ""
                    trans.Rollback()
                    trans = Nothing
                    Console.WriteLine(ex.Message)
                End Try

            End If

        Finally
            If Not (trans Is Nothing) Then
                trans.Rollback()
            End If


            ' The connection is closed on every exit path, including after exceptions.
            If Me.separateDbConnection.State = ConnectionState.Open Then
                Me.separateDbConnection.Close()
            End If
        End Try

        Return resultTag
    End Function


End Class
