' Builds the SQL text for calibrator module list queries in the same way as the calibrator base: a
' subclass's WHERE clause goes inside a fixed SELECT over modules joined to their module models.
' For non-supervisors an access filter follows. SetUser must be called before GetSQL, because the
' user's Supervisor flag and DbCode are read directly.
Imports ValleRo.RenleRo
Imports ValleRo
Imports ValleRo.Helpers
Imports System.Text

Namespace Calibrator

    <Serializable()> Public MustInherit Class QueryCalibratorModuleBase
        Inherits QueryBase
        Implements ITip

        Private _UserObj As User
        Private _getOnlyFilterSQLQuery As Boolean
        Private _sqlQuery As String = Nothing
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
            _sqlQuery = sqlQuery
        End Sub

        Public Overrides Sub SetShownNodes(ByVal ShownCalibratorNumber As Integer)
            _ShownCalibratorNumber = ShownCalibratorNumber
        End Sub

        Public Overrides Function GetSQL(ByVal filter As Filter) As String
            Dim oSQL As New StringBuilder
            With oSQL
                .Append("SELECT DISTINCT CALMODULE.CODE, CALMODULE.CALMODULECODE, MODULEMODEL.MODEL, MODULEMODEL.DESCRIPTION,")
                .Append(" MODULEMODEL.TYPECODE, MODULEMODEL.EXTERNALMODULE, CALMODULE.SERNO, CALMODULE.ISACTIVE, CALMODULE.DUEDATE")
                .Append(" FROM CALMODULE INNER JOIN MODULEMODEL ON CALMODULE.MODMODELCODE = MODULEMODEL.CODE ")

                ' Modules with no accessibility rows survive the left join with NULLs, which lets
                ' the IS NULL branch below admit them.
                If Not _UserObj.Supervisor Then
                    .Append("LEFT OUTER JOIN CALMODULEACCESSIBILITY ON CALMODULE.CODE = CALMODULEACCESSIBILITY.CALMODULECODE ")
                End If

                ' For non-supervisors the subclass clause is followed by AND, so it must be one
                ' complete condition that starts with WHERE.
                .Append(GetWhereClause)

                ' Access is granted through any group the person belongs to in PERSONLINK.
                If Not _UserObj.Supervisor Then
                    .Append(" AND (CALMODULE.CODE IN (SELECT DISTINCT CALMODULECODE FROM CALMODULEACCESSIBILITY ")
                    .Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                    .Append(_UserObj.DbCode)
                    .Append(")) OR CALMODULEACCESSIBILITY.CALMODULECODE IS NULL) ")
                End If

                ' No GROUP BY is needed: every selected column comes from CALMODULE or
                ' MODULEMODEL, so DISTINCT alone removes the duplicates the accessibility join
                ' creates.
                .Append(" ORDER BY MODULEMODEL.MODEL, CALMODULE.SERNO")
            End With
            Console.WriteLine(Me.ToString & " Exec -> " & oSQL.ToString)
            Return oSQL.ToString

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
