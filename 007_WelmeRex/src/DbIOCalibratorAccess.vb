Imports System.Text

Partial Public Class DbIOCalibrator

    ''' <summary>
    ''' Table whose rows CreateCalibratorAccessibilityJoin filters: calibrator modules, with their
    ''' groups in CALMODULEACCESSIBILITY.
    ''' </summary>
    Friend Const ConstTPCalModule As String = "CALMODULE"

    ''' <summary>
    ''' For a user who is not a supervisor, joins the user's PERSON row as ACCESSPERSON. Its CODE is
    ''' the command's parameter PERSONCODE, which the caller adds (AddAccessParameter).
    ''' </summary>
    Friend Shared Sub CreateAccessJoin(ByVal sql As StringBuilder, ByVal user As ValleRo.RenleRo.User)
        If user Is Nothing OrElse user.Supervisor Then Return
        sql.Append("INNER JOIN PERSON ACCESSPERSON ON ACCESSPERSON.CODE = ? ")
    End Sub

    ''' <summary>
    ''' Keeps the rows of the table that have no accessibility row, and those whose groups hold
    ''' ACCESSPERSON (see CreateAccessJoin). Supervisors see every row.
    ''' </summary>
    Friend Shared Sub CreateCalibratorAccessibilityJoin(ByVal sql As StringBuilder, ByVal user As ValleRo.RenleRo.User, ByVal table As String)
        If user Is Nothing OrElse user.Supervisor Then Return
        sql.Append("INNER JOIN " & table & " ACCESSIBLE ON ACCESSIBLE.CODE = " & table & ".CODE AND (")
        sql.Append("NOT EXISTS (SELECT 1 FROM " & table & "ACCESSIBILITY ACC WHERE ACC." & table & "CODE = " & table & ".CODE) ")
        sql.Append("OR EXISTS (SELECT 1 FROM " & table & "ACCESSIBILITY ACC INNER JOIN PERSONLINK ON PERSONLINK.PGRPCODE = ACC.PGRPCODE ")
        sql.Append("WHERE ACC." & table & "CODE = " & table & ".CODE AND PERSONLINK.PERSONCODE = ACCESSPERSON.CODE)) ")
    End Sub

    ''' <summary>
    ''' Gives the command the PERSONCODE value that CreateAccessJoin asked for.
    ''' </summary>
    Friend Shared Sub AddAccessParameter(ByVal command As OleDb.OleDbCommand, ByVal user As ValleRo.RenleRo.User)
        If user Is Nothing OrElse user.Supervisor Then Return
        command.Parameters.Add(New OleDb.OleDbParameter("PERSONCODE", OleDb.OleDbType.Integer)).Value = user.DbCode
    End Sub

End Class
