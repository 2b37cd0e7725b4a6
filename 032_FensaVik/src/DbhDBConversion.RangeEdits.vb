' Builds and runs SQL statements that rename, delete or reset range rows in STDRANGE and MODRANGE
' during a database conversion, and one conversion step that adds uncertainty columns. Each helper
' assembles its text in a StringBuilder and passes it, with the caller's connection and
' transaction, to ExecuteConversionSentence, so all the work joins whatever transaction the caller
' opened. STDRANGE rows are picked directly by their MODULEMODELCODE or CALIBRATORMODELCODE.
' MODRANGE rows are reached through CALMODULE, joined on CALMODULECODE, and filtered by the
' module's MODMODELCODE. The sOther and sWhere arguments are appended verbatim, so for valid SQL
' they must be empty or begin with a comma or " AND " respectively.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ValleRo
Imports AldeNex
Imports System.Text

Partial Public Class DbhDBConversion
	Inherits DbhBase

	''' <summary>
	''' Deletes every STDRANGE row named sRangeName whose MODULEMODELCODE is -500, -700, -800 or
	''' -9000; rows with the same name under any other model code are kept. The four OR branches
	''' repeat the same name test, so the filter is equivalent to RANGENAME = name AND
	''' MODULEMODELCODE IN (-500, -700, -800, -9000).
	''' </summary>
	Private Sub STDRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM STDRANGE ")
            ' The name goes through ValleRo.Helpers.DuplicateApostrophe before being placed
            ' between single quotes, because it is embedded in the statement as a literal rather
            ' than bound as a parameter.
            .Append("WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -500) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -700) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -800) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -9000)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

    ''' <summary>
    ''' Renames sFromRangeName to sToRangeName on STDRANGE rows of model codes -500, -700, -800 and
    ''' -9000, clearing RJMODECODE in the same statement. Example: from A to B with sOther ", X = 1"
    ''' yields UPDATE STDRANGE SET STDRANGE.RANGENAME = 'B', STDRANGE.RJMODECODE = NULL, X = 1 WHERE
    ''' (STDRANGE.RANGENAME = 'A' AND ...).
    ''' </summary>
    Private Sub STDRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            ' sOther is joined straight after NULL with no separator and is not passed through
            ' DuplicateApostrophe, so it must be empty or start with a comma followed by complete
            ' column assignments.
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', STDRANGE.RJMODECODE = NULL" & sOther)
            ' The leading space is required because the SET text above ends without one.
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -500) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -700) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -800) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -9000)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Same rows and rename as STDRANGE_ModifyRange, but RJMODECODE becomes -2 instead of NULL.
	''' After this runs, a later call keyed on the old name matches nothing, so any follow-up such
	''' as STDRANGE_Modify_CJINT_Range must be given sToRangeName.
	''' </summary>
	Private Sub STDRANGE_ModifyRange_CJINT(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', STDRANGE.RJMODECODE = -2" & sOther)
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -500) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -700) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -800) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -9000)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Sets SPECFORMCODE, BASEERROR and BASEERRORRESOLUTION to the fixed values 1, 0.004 and 3 on
	''' the named STDRANGE rows of the four model codes, without touching the name or RJMODECODE.
	''' </summary>
	Private Sub STDRANGE_Modify_CJINT_Range(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET SPECFORMCODE = 1, BASEERROR = 0.004, BASEERRORRESOLUTION = 3 ")
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -500) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -700) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -800) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -9000)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' MODRANGE is filtered by module rather than by a model code of its own: a row is deleted when
	''' its name matches and its CALMODULECODE is the CODE of a CALMODULE whose MODMODELCODE is
	''' -500, -700, -800 or -9000.
	''' </summary>
	Private Sub MODRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM MODRANGE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND (CALMODULECODE IN (SELECT CODE FROM ")
            ' The four closing parentheses close the -9000 group, the IN subquery, the AND group
            ' and the outer WHERE group, in that order.
            .Append("CALMODULE WHERE (MODMODELCODE = -500) OR (MODMODELCODE = -700) OR (MODMODELCODE = -800) OR (MODMODELCODE = -9000))))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Renames MODRANGE rows and clears RJMODECODE. The filter needs CALMODULE.MODMODELCODE, so an
	''' inner join inside an IN subquery collects the matching MODRANGE.CODE values and the outer
	''' UPDATE changes only rows whose CODE is in that set.
	''' </summary>
	Private Sub MODRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            ' As on the STDRANGE side, sOther must be empty or start with a comma, because it
            ' lands directly after NULL.
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', MODRANGE.RJMODECODE = NULL" & sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -500) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -700) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -800) OR ")
            ' The extra final parenthesis closes the IN subquery opened after WHERE MODRANGE.CODE.
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -9000))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Same row selection as MODRANGE_ModifyRange, with RJMODECODE set to -2 instead of NULL.
	''' </summary>
	Private Sub MODRANGE_ModifyRange_CJINT(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', MODRANGE.RJMODECODE = -2" & sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -500) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -700) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -800) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -9000))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Writes the fixed values 1, 0.004 and 3 into MODRANGE rows named sRangeName whose module has
	''' one of the four model codes; the subquery form is the same one the rename helpers use.
	''' </summary>
	Private Sub MODRANGE_Modify_CJINT_Range(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET SPECFORMCODE = 1, BASEERROR = 0.004, BASEERRORRESOLUTION = 3 ")
            .Append("WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND CALMODULE.MODMODELCODE = -500) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND CALMODULE.MODMODELCODE = -700) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND CALMODULE.MODMODELCODE = -800) OR ")
            .Append("(MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND CALMODULE.MODMODELCODE = -9000))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Narrows the deletion to STDRANGE rows with MODULEMODELCODE -600, using one condition instead
	''' of four ORed branches.
	''' </summary>
	Private Sub MC3_STDRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM STDRANGE ")
            .Append("WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -600)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Renames STDRANGE rows of model code -600 and clears RJMODECODE; sOther follows NULL with no
	''' separator, as in the other rename helpers.
	''' </summary>
	Private Sub MC3_STDRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', STDRANGE.RJMODECODE = NULL" & sOther)
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -600)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Same -600 selection as MC3_STDRANGE_ModifyRange, with RJMODECODE set to -2.
	''' </summary>
	Private Sub MC3_STDRANGE_ModifyRange_CJINT(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', STDRANGE.RJMODECODE = -2" & sOther)
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = -600)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Unlike the other STDRANGE renames, this one filters on CALIBRATORMODELCODE = -60 rather than
	''' MODULEMODELCODE and leaves RJMODECODE as it is, so sOther attaches directly after the
	''' closing quote of the new name.
	''' </summary>
	Private Sub MC3_STDRANGE_ModifyRange_PRESSURE_ABS(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "'" & sOther)
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.CALIBRATORMODELCODE = -60)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Selects MODRANGE rows through modules whose MODMODELCODE lies in the inclusive span -613 to
	''' -610, which for integer codes means -613, -612, -611 and -610, and renames them; RJMODECODE
	''' is not changed.
	''' </summary>
	Private Sub MC3_MODRANGE_ModifyRange_PRESSURE_ABS(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "'" & sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append(" WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE >= -613 AND CALMODULE.MODMODELCODE <= -610))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Writes the fixed SPECFORMCODE, BASEERROR and BASEERRORRESOLUTION values into STDRANGE rows
	''' named sRangeName with MODULEMODELCODE -600.
	''' </summary>
	Private Sub MC3_STDRANGE_Modify_CJINT_Range(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET SPECFORMCODE = 1, BASEERROR = 0.004, BASEERRORRESOLUTION = 3 ")
            .Append(" WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -600)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Deletes MODRANGE rows named sRangeName that belong to a CALMODULE whose MODMODELCODE is
	''' -600; the three closing parentheses plus the one ending the condition close the nested
	''' groups.
	''' </summary>
	Private Sub MC3_MODRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM MODRANGE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND (CALMODULECODE IN (SELECT CODE FROM ")
            .Append("CALMODULE WHERE (MODMODELCODE = -600))))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Renames MODRANGE rows under -600 modules and clears RJMODECODE, using the join-in-subquery
	''' pattern of MODRANGE_ModifyRange.
	''' </summary>
	Private Sub MC3_MODRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', MODRANGE.RJMODECODE = NULL" & sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -600))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Same selection as MC3_MODRANGE_ModifyRange, with RJMODECODE set to -2.
	''' </summary>
	Private Sub MC3_MODRANGE_ModifyRange_CJINT(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "', MODRANGE.RJMODECODE = -2" & sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = -600))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Deletes STDRANGE rows named sRangeName whose MODULEMODELCODE is -400, -420 or -430.
	''' </summary>
	Private Sub GENERAL_STDRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM STDRANGE ")
            .Append("WHERE (STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -400) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -420) OR ")
            .Append("(STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND STDRANGE.MODULEMODELCODE = -430)")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub


	''' <summary>
	''' The caller picks a single ModelCode and can narrow further with sWhere, which is appended
	''' after the model test without a separator. Example: name A to B, ModelCode -420, sOther
	''' empty, sWhere " AND X = 1" gives UPDATE STDRANGE SET STDRANGE.RANGENAME = 'B' WHERE
	''' STDRANGE.RANGENAME = 'A' AND STDRANGE.MODULEMODELCODE = -420 AND X = 1.
	''' </summary>
	Private Sub GENERAL_STDRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal ModelCode As Integer, ByVal sWhere As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE STDRANGE SET STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "'")
            ' RJMODECODE is not set here; any further column changes come only through sOther,
            ' which must start with a comma if not empty.
            .Append(sOther)
            .Append(" WHERE STDRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND STDRANGE.MODULEMODELCODE = " & ModelCode.ToString)
            .Append(sWhere)
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Deletes MODRANGE rows named sRangeName whose module's MODMODELCODE is -400, -420 or -430,
	''' matched through CALMODULECODE.
	''' </summary>
	Private Sub GENERAL_MODRANGE_DeleteRange(ByVal sRangeName As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("DELETE FROM MODRANGE ")
            .Append("WHERE (MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sRangeName) & "' AND (CALMODULECODE IN (SELECT CODE FROM ")
			.Append("CALMODULE WHERE (MODMODELCODE = -400) OR (MODMODELCODE = -420) OR (MODMODELCODE = -430))))")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' Renames MODRANGE rows whose module has MODMODELCODE equal to ModelCode. sWhere is placed
	''' inside the subquery, so it can test both MODRANGE and CALMODULE columns.
	''' </summary>
	Private Sub GENERAL_MODRANGE_ModifyRange(ByVal sFromRangeName As String, ByVal sToRangeName As String, ByVal ModelCode As Integer, ByVal sWhere As String, ByVal sOther As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        Dim sb As New System.Text.StringBuilder
        With sb
            .Length = 0
            .Append("UPDATE MODRANGE SET MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sToRangeName) & "'")
            .Append(sOther)
            .Append(" WHERE MODRANGE.CODE IN (SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE ")
            .Append("WHERE MODRANGE.RANGENAME = '" & ValleRo.Helpers.DuplicateApostrophe(sFromRangeName) & "' AND CALMODULE.MODMODELCODE = " & ModelCode.ToString)
            .Append(sWhere)
            ' This parenthesis closes the IN subquery and must follow sWhere; if it came earlier,
            ' sWhere would apply to the outer UPDATE, where CALMODULE is not in scope.
            .Append(")")
        End With
        ExecuteConversionSentence(sb.ToString, connection, transaction)
    End Sub

	''' <summary>
	''' sRange is placed between the parentheses unchanged, so it must already hold both values in
	''' the order CALMODELCODE, MODMODELCODE; for example "10, 20" produces INSERT INTO
	''' CALMODMODEL(CALMODELCODE,MODMODELCODE)  VALUES(10, 20).
	''' </summary>
	Private Sub Insert_CALMODMODEL(ByVal sRange As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        'Inserta en CALMODMODEL la relación de los rangos de nivel
        'El principal objetivo es para distinguir si un grupo es de nivel o general
		Dim sb As New System.Text.StringBuilder
        ' Any exception from building or running the insert is caught and discarded, so the caller
        ' continues whether or not the row was added.
        Try
            Dim SQL As String = "INSERT INTO CALMODMODEL(CALMODELCODE,MODMODELCODE)  VALUES("
            With sb
                .Length = 0
                .Append(SQL)
                .Append(sRange)
                .Append(")")
            End With
            ExecuteConversionSentence(sb.ToString, connection, transaction)
        Catch ex As Exception
        End Try
    End Sub

	''' <summary>
	''' A conversion step in three phases: it adds eight CALREPEATHISTORY columns and four
	''' result-point uncertainty columns, copies existing uncertainty values into the new
	''' result-point columns, then registers the eight history columns in HIDDENFIELD and reports
	''' progress.
	''' </summary>
	Private Sub ConvertToVersion_1_15(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        ' Errors in the column and copy phase are rethrown with Throw, which keeps the original
        ' stack trace, so they reach the caller instead of being hidden.
        Try
            ' The two branches add the same columns and differ only in type spelling: Oracle's
            ' FLOAT takes a precision in binary digits, and 53 matches an IEEE double, while the
            ' other branch uses plain float.
            If ValleRo.Helpers.IsOracle Then
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE1 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE2 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE3 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE4 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE1 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE2 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE3 float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE4 float(53)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD IMODULEUNCERTAINTY float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD OMODULEUNCERTAINTY float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD SETMODULEUNCERTAINTY float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD RESETMODULEUNCERTAINTY float(53)", connection, transaction)
            Else
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE1 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE2 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE3 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD INPUTUNCERTAINTYVARIABLE4 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE1 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE2 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE3 float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD OUTPUTUNCERTAINTYVARIABLE4 float", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD IMODULEUNCERTAINTY float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD OMODULEUNCERTAINTY float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD SETMODULEUNCERTAINTY float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD RESETMODULEUNCERTAINTY float", connection, transaction)
            End If
            ' These copies must follow the ALTER statements because the target columns exist only
            ' after them. Every existing row gets IUNCERT, OUNCERT, SETUNCERT and RESETUNCERT
            ' copied over, so the new columns start with the old values instead of NULL.
            ExecuteConversionSentence("UPDATE REGULARRESULTPOINT SET IMODULEUNCERTAINTY = IUNCERT, OMODULEUNCERTAINTY = OUNCERT", connection, transaction)
            ExecuteConversionSentence("UPDATE SWITCHRESULTPOINT SET SETMODULEUNCERTAINTY = SETUNCERT, RESETMODULEUNCERTAINTY = RESETUNCERT", connection, transaction)
        Catch ex As System.Exception
            Throw
        End Try
        ' The HIDDENFIELD inserts sit in their own Try with an empty Catch, so a failure here is
        ' not reported, and the remaining inserts and the progress call after it are skipped.
        Try
            'Se insertan los valores por defecto para la tabla hidden field
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','INPUTUNCERTAINTYVARIABLE1') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','INPUTUNCERTAINTYVARIABLE2') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','INPUTUNCERTAINTYVARIABLE3') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','INPUTUNCERTAINTYVARIABLE4') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','OUTPUTUNCERTAINTYVARIABLE1') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','OUTPUTUNCERTAINTYVARIABLE2') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','OUTPUTUNCERTAINTYVARIABLE3') ", connection, transaction)
            ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALREPEATHISTORY','OUTPUTUNCERTAINTYVARIABLE4') ", connection, transaction)
            ' Passes 8 to the _updateProgressBar delegate; this is reached only when all eight
            ' HIDDENFIELD inserts succeed.
            _updateProgressBar.Invoke(8)
        Catch ex As Exception
        End Try
    End Sub
End Class
