' Lists formulas as (VALUE, CODE) pairs for a given formula type. The public overload takes the
' scale-calibration module option, connection and transaction from the session and passes them to
' a private overload that builds and runs the query. Scale, OnCopy and Sampling are all stored as
' Cal formulas and are told apart by bits of ISSWITCHFORMULA. Trend lists Cal formulas too, and
' Cal formulas whose switch value is exactly 4 are hidden unless the scale option is on.
Imports ValleRo
Imports ValleRo.RenleRo
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections
Imports System.Text

Public Class FormulaCalls

    ''' <summary>
    ''' Get the list of formulas by formula type (usagecode)
    ''' </summary>
    ''' <param name="formulaType">Datam type of formula</param>
    ''' <param name="exclude">Should exclude some records 
    ''' that are normally excluded</param>
    ''' <param name="session">A session object</param>
    ''' <returns>List of formula items</returns>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Function GetFormulaList(ByVal formulaType As ValtaRa.Constants.FormulaTypes, ByVal exclude As Boolean, ByVal session As Session) As ListObj()
        ' The scale option is read from the session on every call and only changes the Trend case.
        Return GetFormulaList(formulaType, exclude, session.GetSAMModuleOptions().OptionScaleCalibration, session.DbConnection, session.DbTransaction)
    End Function

    Private Shared Function GetFormulaList(ByVal formulaType As ValtaRa.Constants.FormulaTypes, ByVal exclude As Boolean, ByVal IsScaleOption As Boolean, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As ListObj()

        Dim sql As New StringBuilder
        sql.Append("SELECT     CODE, USAGECODE, VALUE")
        sql.Append(" FROM FORMULA")

        ' A formula type of 0 adds no WHERE clause, so every formula is listed, including removed
        ' ones, and the exclude flag is ignored.
        If formulaType <> 0 Then

            '/// Scale Formula 
            '/// if no scale option selected when Switch == 1 (onCopy)
            '/// show no scale formula
            '/// else show cal formula
            If formulaType = ValtaRa.Constants.FormulaTypes.Scale Then
                ' Scale tests bit 1, OnCopy bit 2 and Sampling bit 4 of ISSWITCHFORMULA. For
                ' example, a switch value of 5 matches both Scale and Sampling.
                sql.Append(" WHERE (USAGECODE = " & ValtaRa.Constants.FormulaTypes.Cal)
                ' Oracle has no "&" bit operator in SQL, so BITAND is used there instead.
                If Helpers.IsOracle Then
                    sql.Append(" AND (BITAND(ISSWITCHFORMULA,1) = 1) )")
                Else
                    sql.Append(" AND (ISSWITCHFORMULA & 1 = 1) )")
                End If
            ElseIf formulaType = ValtaRa.Constants.FormulaTypes.OnCopy Then
                sql.Append(" WHERE (USAGECODE = " & ValtaRa.Constants.FormulaTypes.Cal)
                If Helpers.IsOracle Then
                    sql.Append(" AND (BITAND(ISSWITCHFORMULA,2) = 2) )")
                Else
                    sql.Append(" AND (ISSWITCHFORMULA & 2 = 2) )")
                End If
            ElseIf formulaType = ValtaRa.Constants.FormulaTypes.Sampling Then
                sql.Append(" WHERE (USAGECODE = " & ValtaRa.Constants.FormulaTypes.Cal)
                If Helpers.IsOracle Then
                    sql.Append(" AND (BITAND(ISSWITCHFORMULA,4) = 4) )")
                Else
                    sql.Append(" AND (ISSWITCHFORMULA & 4 = 4) )")
                End If

            ElseIf formulaType = ValtaRa.Constants.FormulaTypes.Trend Then

                sql.Append(" WHERE (USAGECODE = " & ValtaRa.Constants.FormulaTypes.Cal & ")")

                If Not IsScaleOption Then
                    ' This is an equality test, not a bit test: a value of 4 is hidden, but 5 or 6
                    ' still appear.
                    sql.Append("AND (NOT (ISSWITCHFORMULA = 4))")
                End If

            Else
                ' Any other type is matched directly against USAGECODE.
                sql.Append(" WHERE (USAGECODE = " & formulaType & ")")
            End If

            sql.Append(" AND REMOVED = 0")

            If exclude Then
                ' When exclude is True, the list is restricted to just these two codes, on top of
                ' the type and REMOVED conditions.
                sql.Append(" AND (CODE = " + (-200).ToString() + " OR CODE = " + (-201).ToString() + ")")
            End If
        End If

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql.ToString, dbConn, dbTrans)

        ' No ORDER BY is added, so the row order is whatever the database returns.
        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim arlist As ArrayList = New ArrayList

        While reader.Read()
            arlist.Add(New ListObj(reader("VALUE").ToString, CInt((reader("CODE")))))
        End While

        reader.Close()
        dbCmd.Dispose()

        Return CType(arlist.ToArray(GetType(ListObj)), ListObj())
    End Function

End Class
