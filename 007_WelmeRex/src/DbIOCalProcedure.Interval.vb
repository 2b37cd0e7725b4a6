' Writes a calibration procedure's check interval and its unit through a prepared OleDb command,
' running on the caller's connection and transaction and storing NULL for both when no unit is
' given.
Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports TalbedexLang.ClsLang
Imports AldeNex
Imports ValtaRa
Imports PrivoTia
Imports BwDbCache

Partial Public Class DbIOCalProcedure
  Inherits System.ComponentModel.Component

#Region " Codice generato da Progettazione componenti "

#End Region

  '******************************************************************************
  'Metodo..: UpdateProcedureInterval
  'Descr...: Aggiorna l'intervallo di verifica della procedura di taratura.
  '          Se i parametri sono entrambi a zero salva NULL nella tabella.
  'Ritorna.: Void
  '******************************************************************************
  Public Sub UpdateProcedureInterval(ByVal code As Integer, _
                                     ByVal calInterval As Integer, _
                                     ByVal calIntervalUnit As Integer, _
                                     ByVal connection As IDbConnection, _
                                     ByVal transaction As IDbTransaction)
    ClearParameters(cmdUpdateProcedureInterval.Parameters)
    With cmdUpdateProcedureInterval
      ' The connection and transaction must be OleDb instances, because CType throws on any other
      ' type.
      .Connection = CType(connection, OleDbConnection)
      .Transaction = CType(transaction, OleDbTransaction)
      .Parameters("CODE").Value = code
      If calInterval <> 0 AndAlso calIntervalUnit <> 0 Then
        .Parameters("INTERVAL").Value = calInterval
        .Parameters("INTERVALUNITCODE").Value = calIntervalUnit
      Else
        ' With a zero interval and a nonzero unit, only the unit is assigned, so INTERVAL keeps
        ' whatever value ClearParameters left.
        If calIntervalUnit <> 0 Then
          .Parameters("INTERVALUNITCODE").Value = calIntervalUnit
        Else
          .Parameters("INTERVAL").Value = DBNull.Value
          .Parameters("INTERVALUNITCODE").Value = DBNull.Value
        End If
      End If
      .ExecuteNonQuery()
    End With
  End Sub
End Class
