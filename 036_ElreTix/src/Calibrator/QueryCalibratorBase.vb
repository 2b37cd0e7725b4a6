' Builds the SQL text for calibrator list queries: each subclass supplies a WHERE clause, and
' GetSQL wraps it in a fixed SELECT over calibrators joined to their models. A caller must pass
' the user through SetUser before GetSQL, because GetSQL reads the user's Supervisor flag and
' DbCode directly. Supervisors get every row the WHERE clause admits; other users also get an
' accessibility restriction.
Imports ValleRo.RenleRo
Imports ValleRo.Helpers
Imports System.Text

Namespace Calibrator

    <Serializable()> Public MustInherit Class QueryCalibratorBase
        Inherits QueryBase
        Implements ITip

        Private _UserObj As User
        Private _getOnlyFilterSQLQuery As Boolean
        Private _useSavedSQLQuery As String = Nothing
        Private _ShownCalibratorNumber As Integer = 0

        Public Sub New(ByVal sText As String, ByVal fHistory As Boolean)
            MyBase.New(sText, False)
        End Sub

        Public Sub SetUser(ByVal User As User)
            _UserObj = User
        End Sub

        Public Overrides Sub getOnlyFilterSQLQuery(ByVal flag As Boolean)
            _getOnlyFilterSQLQuery = flag
        End Sub

        Public Overrides Sub useSavedSQLQuery(ByVal sqlQuery As String)
            _useSavedSQLQuery = sqlQuery
        End Sub

        Public Overrides Sub SetShownNodes(ByVal ShownCalibratorNumber As Integer)
            _ShownCalibratorNumber = ShownCalibratorNumber
        End Sub

        Public Overrides Function GetSQL(ByVal filter As Filter) As String
            Dim oSql As New StringBuilder
            With oSql
                .Append("SELECT DISTINCT CALIBRATOR.CODE, CALMODEL.MODEL, CALMODEL.DESCRIPTION, ")
                .Append("CALIBRATOR.SERNO, CALIBRATOR.ISACTIVE, CALMODEL.ISWEIGHTSET, CALIBRATOR.DUEDATE, ")
                ' MODULEDUEDATE is the earliest due date among the calibrator's active, newest,
                ' not-removed modules, and is NULL when it has none.
                .Append("(SELECT MIN(CALMODULE.DUEDATE) FROM CALMODULE WHERE CALIBRATOR.CODE = CALMODULE.CALIBRATORCODE ")
                .Append("AND CALMODULE.ISNEWEST = 1 AND CALMODULE.REMOVED = 0 AND CALMODULE.ISACTIVE = 1) AS MODULEDUEDATE ")
                .Append("FROM CALIBRATOR INNER JOIN CALMODEL ON CALIBRATOR.CALMODELCODE = CALMODEL.CODE ")

                ' The left join yields one row per accessibility entry, or one row of NULLs when
                ' the calibrator has none; DISTINCT and the GROUP BY collapse these back to one
                ' row per calibrator.
                If Not _UserObj.Supervisor Then
                    .Append("LEFT OUTER JOIN CALIBRATORACCESSIBILITY ON CALIBRATOR.CODE = CALIBRATORACCESSIBILITY.CALIBRATORCODE ")
                End If

                ' GetWhereClause must start with WHERE and end in one complete condition, because
                ' the access filter is appended straight after it with AND.
                .Append(GetWhereClause)

                ' A calibrator passes when one of its accessibility groups holds this person
                ' through PERSONLINK, or when it has no accessibility entry at all.
                If Not _UserObj.Supervisor Then
                    .Append(" AND (CALIBRATOR.CODE IN (SELECT DISTINCT CALIBRATORCODE FROM CALIBRATORACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(_UserObj.DbCode)
                    .Append(")) OR CALIBRATORACCESSIBILITY.CALIBRATORCODE IS NULL) ")
                End If

                .Append(" GROUP BY CALIBRATOR.CODE, CALMODEL.MODEL, CALMODEL.DESCRIPTION, ")
                .Append("CALIBRATOR.SERNO, CALIBRATOR.ISACTIVE, CALMODEL.ISWEIGHTSET, CALIBRATOR.DUEDATE ")
                .Append("ORDER BY CALMODEL.MODEL, CALIBRATOR.SERNO")
            End With

            Console.WriteLine(Me.ToString & " Exec -> " & oSql.ToString)

            Return oSql.ToString
        End Function

        Protected MustOverride Function GetWhereClause() As String

#Region " Interface Implementation "

        Private _Tip As String

        Public Property Tip() As String Implements ITip.Tip
            Get
                Return _Tip
            End Get
            Set(ByVal Value As String)
                _Tip = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
