' Builds display lists of measurement units from the MEASUNIT table for a given quantity, as
' ListObj items of unit name and code. The public overloads accept either the Quantities enum or
' its integer value and pass the session's connection and transaction to one private query.
Imports System.Text
Imports ValleRo.RenleRo

Public Class QuantityCalls

  ''' <summary>
  ''' Returns a list of the units of all aggregate states for specified quantity. Quantity 0 will return all units
  ''' Sorted by refunit and Unitname
  ''' </summary>
  Friend Overloads Shared Function GetUnitList(ByVal quantityCode As ValtaRa.Constants.Quantities, ByVal session As Session) As ListObj()
    Return GetUnitList(CInt(quantityCode), session.DbConnection, session.DbTransaction)
  End Function

  Friend Overloads Shared Function GetUnitList(ByVal quantityCode As Integer, ByVal session As Session) As ListObj()
    Return GetUnitList(quantityCode, session.DbConnection, session.DbTransaction)
  End Function


  Private Overloads Shared Function GetUnitList(ByVal quantityCode As Integer, ByVal dbConn As System.Data.OleDb.OleDbConnection, ByVal dbTrans As System.Data.OleDb.OleDbTransaction) As ListObj()

    Dim strSQLbuilder As New Text.StringBuilder
    strSQLbuilder.Append("SELECT     CODE, QUANTITYCODE, UNITNAME")
    strSQLbuilder.Append(" FROM MEASUNIT")
    ' A nonzero quantity also keeps only the newest, non-removed rows; with 0 there is no WHERE
    ' clause at all.
    If quantityCode <> 0 Then strSQLbuilder.Append(" WHERE ISNEWEST = 1 AND REMOVED = 0 AND (QUANTITYCODE = " + CType(quantityCode, String) + ")")
    ' Units of the VALUE quantity are sorted by name alone; other quantities list by REFERUNITCODE
    ' descending, then name.
    If quantityCode = ValtaRa.Constants.Quantities.VALUE Then
      strSQLbuilder.Append(" ORDER BY UNITNAME")
    Else
      strSQLbuilder.Append(" ORDER BY REFERUNITCODE DESC, UNITNAME")
    End If

    Dim dbComm As System.Data.IDbCommand = _
        New System.Data.OleDb.OleDbCommand(strSQLbuilder.ToString, dbConn, dbTrans)
    Dim dbReader As IDataReader = dbComm.ExecuteReader(CommandBehavior.SingleResult)
    Dim List As ArrayList = New ArrayList

    While dbReader.Read
      List.Add(New ListObj(dbReader("UNITNAME").ToString, CInt(dbReader("CODE"))))
    End While
    dbReader.Close()
    dbComm.Dispose()

    Return CType(List.ToArray(GetType(ListObj)), ListObj())

  End Function
End Class
