' Upgrades an existing database's schema and seed data in one long step. Every statement runs on
' the connection and transaction it is given, so the whole step stands or falls together. It
' reshapes user permissions by adding new action rows and copying group links from existing
' actions. It adds columns for resolution, mobile passwords, locking, statuses and history, with
' Oracle or SQL Server syntax chosen by IsOracle, and seeds lookup rows, report text links,
' calibrator and module models and standard ranges. Order matters throughout: tables exist before
' foreign keys point at them, and lookup rows exist before other rows refer to them.
Imports ValtaRa
Imports System.Text
Imports ValleRo
Imports AldeNex.Exceptions


Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Methods"


#Region "ConvertToVersionX"

    ''' <summary>
    ''' Runs this version's schema and data changes in a fixed order inside a single Try, and
    ''' rethrows any failure unchanged. Statements that already ran are left for the caller's
    ''' transaction to keep or undo. It reads existing groups and action links first, then only
    ''' writes. The ALTER TABLE ADD and CREATE TABLE statements fail if their columns or tables
    ''' already exist, so the method expects a database that has not yet received these changes.
    ''' </summary>
    Private Sub ConvertToVersion_1_31(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)

        Dim desc As String
        ' One builder is reused for every statement. Each block empties it first, either with
        ' Clear or by setting Length to 0, which have the same effect, so text from the previous
        ' statement never runs into the next.
        Dim sqlStr As New StringBuilder
        ' Shared by the three read blocks below; each block assigns both before use and closes the
        ' reader and disposes the command in its own Finally.
        Dim cmd As IDbCommand = Nothing
        Dim reader As IDataReader = Nothing

        ' Progress values rise from 75 here to 90 near the end, marking how far through this
        ' method the conversion has got.
        Me._updateProgressBar(75)

        ' user action for document links
        Try
            ' The action name is looked up by a key built from the action code, with the English
            ' text as fallback. It is passed as a bound parameter named NAME into the ?
            ' placeholder, so apostrophes in a translated name need no escaping. Actions -551,
            ' -552 and -553 are inserted as rows before any group is linked to them.
            desc = Me.GetTruncatedActionText("ACTION_-551", "Document Links - view")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-551, ? ,0,1)", "NAME", desc, connection, transaction)

            desc = Me.GetTruncatedActionText("ACTION_-552", "Document Links - add")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-552, ? ,0,1)", "NAME", desc, connection, transaction)

            desc = Me.GetTruncatedActionText("ACTION_-553", "Document Links - remove")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-553, ? ,0,1)", "NAME", desc, connection, transaction)

            ' New roles (-551, -552, -553) should have been given the view, add and remove permissions corresponding to the links
            ' with the permission edit documentlinks (-550) for all non-site user groups
            Dim pgrpCodes As New List(Of Integer)
            Try
                sqlStr.Clear()
                ' Collects every group that has at least one ACTIONLINK row, for any action, and
                ' is not a site group. The extra IS NULL test lets a NULL ISSITEGROUP count as not
                ' a site group, because NULL <> 1 is not true in SQL. The list is used twice: here
                ' for view action -551 and later for -8620.
                sqlStr.Append("SELECT CODE FROM PERSONGROUP WHERE EXISTS " _
                        & " (SELECT * " _
                        & " FROM ACTIONLINK " _
                        & " WHERE PERSONGROUP.CODE = ACTIONLINK.PGRPCODE) AND (ISSITEGROUP <> 1 OR ISSITEGROUP IS NULL)")
                cmd = New OleDb.OleDbCommand(sqlStr.ToString(), connection, transaction)
                ' SingleResult tells the provider that only one result set is expected. Each CODE
                ' is converted with CInt, so a NULL CODE would throw and end the method through
                ' the rethrow at the bottom.
                reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

                While reader.Read()
                    pgrpCodes.Add(CInt(DirectCast(reader, IDataRecord)("CODE")))
                End While
            Finally
                ' Reading finishes and the reader is closed before any insert is issued, so the
                ' inserts work only from the collected list and never while the reader is still
                ' open.
                If reader IsNot Nothing Then reader.Close()
                cmd.Dispose()
            End Try

            ' Each collected group gets one link to the view action. Group codes are integers
            ' turned into text and concatenated rather than bound; for example, group 7 yields
            ' INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-551, 7).
            For Each pgrp As Integer In pgrpCodes
                sqlStr.Length = 0
                sqlStr.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-551, " & pgrp.ToString & ")")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            Next

            'link with edit document links (-550)
            Dim gives550view As List(Of Integer)
            gives550view = New List(Of Integer)
            Try
                sqlStr.Clear()

                ' Reads the groups that currently hold action -550. This read must run before the
                ' two DELETE statements further down, which remove both those links and the action
                ' itself.
                sqlStr.Append("SELECT PGRPCODE FROM ACTIONLINK WHERE ACTIONCODE = -550")

                cmd = New OleDb.OleDbCommand(sqlStr.ToString(), connection, transaction)
                reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

                While reader.Read()
                    ' PGRPCODE goes through CInt just like CODE above, so every entry in the list
                    ' is a plain integer ready to be concatenated into the inserts below.
                    gives550view.Add(CInt(DirectCast(reader, IDataRecord)("PGRPCODE")))
                End While

            Finally
                If reader IsNot Nothing Then reader.Close()
                cmd.Dispose()
            End Try

            ' Every holder of -550 receives both -552 and -553, so one old link becomes two new
            ' ones. A group listed twice under -550 would get each new link twice, because nothing
            ' here removes repeats.
            For Each pgrp As Integer In gives550view
                'add
                sqlStr.Clear()
                sqlStr.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-552, " & pgrp.ToString & ")")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

                'remove
                sqlStr.Clear()
                sqlStr.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-553, " & pgrp.ToString & ")")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

            Next
            'delete old code (-550)

            sqlStr.Clear()
            ' Links are deleted before the action row, so at no point does an ACTIONLINK row point
            ' at a -550 action that is already gone.
            sqlStr.Append("DELETE FROM ACTIONLINK WHERE ACTIONCODE=-550")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            sqlStr.Clear()
            sqlStr.Append("DELETE FROM ACTION WHERE CODE=-550")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            ' user action layouts import/export
            Me._updateProgressBar(77)
            ' Layout import/export becomes action -10415. The same copy pattern follows, giving it
            ' to every group that already holds -10410; unlike -550, action -10410 and its links
            ' are kept.
            desc = Me.GetTruncatedActionText("ACTION_-10415", "Document Layouts import/export")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-10415, ? ,0,1)", "NAME", desc, connection, transaction)
            'link with edit document layout (-10410)
            Dim gives10410 As List(Of Integer)
            gives10410 = New List(Of Integer)
            Try
                sqlStr.Clear()

                sqlStr.Append("SELECT PGRPCODE FROM ACTIONLINK WHERE ACTIONCODE = -10410")

                cmd = New OleDb.OleDbCommand(sqlStr.ToString(), connection, transaction)
                reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

                While reader.Read()
                    gives10410.Add(CInt(DirectCast(reader, IDataRecord)("PGRPCODE")))
                End While

            Finally
                If reader IsNot Nothing Then reader.Close()
                cmd.Dispose()
            End Try

            ' Each holder of -10410 gets one -10415 link. If no group holds -10410, the loop does
            ' nothing and -10415 exists with no links at all.
            For Each pgrp As Integer In gives10410
                sqlStr.Clear()
                sqlStr.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-10415, " & pgrp.ToString & ")")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            Next


            ' user action for manual check in/out
            desc = Me.GetTruncatedActionText("ACTION_-8650", "Manual Check In/Check Out")
            ' Action -8650 is only inserted; no group is linked to it anywhere in this method, so
            ' every group starts without it.
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-8650, ? ,0,1)", "NAME", desc, connection, transaction)
            Me._updateProgressBar(80)


            ' add resolution fields to the repeat and history tables, (keep the old ones for backwards compatibility but they will not be displayed to the user."
            'these fields are now used to provide the correct formatting when these values are displayed on reports and history pages.
            If IsOracle Then
                'new resolution fields
                sqlStr.Length = 0 'CalRepeatHistory
                ' Oracle accepts a chain of ADD clauses in one ALTER TABLE, while the SQL Server
                ' branch lists the same columns after a single ADD, separated by commas. Both
                ' branches add the same column names to the same tables, using NUMBER(10) on
                ' Oracle and int on SQL Server. Existing rows get NULL in every new column,
                ' because no DEFAULT is given and no update fills them here.
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD SWSETPOINTRESOL NUMBER(10) ADD SWRESETPOINTRESOL NUMBER(10) ADD MAXERRORRESOL NUMBER(10) ADD SWMAXSETERRRESOL NUMBER(10) ")
                sqlStr.Append("ADD SWMAXRESETERRRESOL NUMBER(10) ADD AVERAGESPANERRORRESOL NUMBER(10) ADD AVERAGEZEROERRORRESOL NUMBER(10) ADD MAXIMUMHYSTERESISRESOL NUMBER(10) ADD MAXIMUMNONLINEARITYRESOL NUMBER(10) ")
                sqlStr.Append("ADD SWMAXIMUMDEADBANDRESOL NUMBER(10) ADD SWMINIMUMDEADBANDRESOL NUMBER(10) ADD SWAVERAGEDEADBANDRESOL NUMBER(10) ADD SWSTDDEVDEADBANDRESOL NUMBER(10) ")
                sqlStr.Append("ADD SWMAXIMUMSETPOINTRESOL NUMBER(10) ADD SWMINIMUMSETPOINTRESOL NUMBER(10) ADD SWAVERAGESETPOINTRESOL NUMBER(10) ADD SWSTDDEVSETPOINTRESOL NUMBER(10)")
                sqlStr.Append("ADD SWMAXIMUMRESETPOINTRESOL NUMBER(10) ADD SWMINIMUMRESETPOINTRESOL NUMBER(10) ADD SWAVERAGERESETPOINTRESOL NUMBER(10) ADD SWSTDDEVRESETPOINTRESOL NUMBER(10)")
                sqlStr.Append("ADD SWAVGSETERRORRESOL NUMBER(10) ADD SWAVGRESETERRORRESOL NUMBER(10) ADD SWMAXPOSSETERRRESOL NUMBER(10) ADD SWMAXNEGSETERRRESOL NUMBER(10)")
                sqlStr.Append("ADD SWMAXPOSRESETERRRESOL NUMBER(10) ADD SWMAXNEGRESETERRRESOL NUMBER(10) ADD SWSTDDEVOFAVGSETPOINTRESOL NUMBER(10) ADD SWSTDDEVOFAVGRESETPOINTRESOL NUMBER(10)")
                sqlStr.Append("ADD SWSTDDEVOFAVGDEADBANDRESOL NUMBER(10) ADD SCAREPEATABILITYSTDDEVRESOL NUMBER(10) ADD SCAMINWEIGHTSTDDEVRESOL NUMBER(10) ADD SCAMINWEIGHTUNCERTRESOL NUMBER(10)")
                sqlStr.Append("ADD ICALIBTEMPRESOL NUMBER(10) ADD OCALIBTEMPRESOL NUMBER(10) ADD RJTEMPRESOL NUMBER(10) ADD DEVTEMPRESOL NUMBER(10)")
                sqlStr.Append("ADD ENVTEMPRESOL NUMBER(10) ADD ENVHUMIRESOL NUMBER(10) ADD ENVPRESSURERESOL NUMBER(10) ADD ENVTEMPAFTERRESOL NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)


                sqlStr.Length = 0 'CalRepeatAverage
                ' The average table gets only a subset of the history columns: the general error,
                ' temperature and environment resolutions, with none of the switch-specific SW or
                ' scaling SCA columns.
                sqlStr.Append("ALTER TABLE CALREPEATAVERAGE ADD MAXERRORRESOL NUMBER(10) ADD AVERAGESPANERRORRESOL NUMBER(10) ADD AVERAGEZEROERRORRESOL NUMBER(10) ADD MAXIMUMHYSTERESISRESOL NUMBER(10) ")
                sqlStr.Append("ADD MAXIMUMNONLINEARITYRESOL NUMBER(10) ADD ICALIBTEMPRESOL NUMBER(10) ADD OCALIBTEMPRESOL NUMBER(10) ADD RJTEMPRESOL NUMBER(10) ADD DEVTEMPRESOL NUMBER(10)")
                sqlStr.Append("ADD ENVTEMPRESOL NUMBER(10) ADD ENVHUMIRESOL NUMBER(10) ADD ENVPRESSURERESOL NUMBER(10) ADD ENVTEMPAFTERRESOL NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'RegularAverageResults
                sqlStr.Append("ALTER TABLE REGULARAVERAGERESULT ADD ABSOLUTEERRORRESOL NUMBER(10) ADD STDDEVIATIONRESOL NUMBER(10) ADD ABSOLUTESTDDEVIATIONRESOL NUMBER(10) ADD ABSOLUTESTDDEVOFAVGRESOL NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'SwitchAverageResults
                ' The switch result table gets separate set and reset resolutions for error and
                ' deviation, plus two deadband resolutions, mirroring the columns added in the SQL
                ' Server branch below.
                sqlStr.Append("ALTER TABLE SWITCHAVERAGERESULT ADD ABSOLUTESETERRORRESOL NUMBER(10) ADD SETSTDDEVIATIONRESOL NUMBER(10) ADD ABSOLUTESETSTDDEVRESOL NUMBER(10) ADD ABSOLUTESETSTDDEVOFAVGRESOL NUMBER(10) ")
                sqlStr.Append("ADD ABSOLUTERESETERRORRESOL NUMBER(10) ADD RESETSTDDEVIATIONRESOL NUMBER(10) ADD ABSOLUTERESETSTDDEVRESOL NUMBER(10) ADD ABSOLUTERESETSTDDEVOFAVGRESOL NUMBER(10) ")
                sqlStr.Append("ADD DEADBANDRESOL NUMBER(10) ADD DEADBANDSTDDEVIATIONRESOL NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            Else 'SQL SERVER
                sqlStr.Length = 0 'CalRepeatHistory
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD SWSETPOINTRESOL int, SWRESETPOINTRESOL int, MAXERRORRESOL int, SWMAXSETERRRESOL int, ")
                sqlStr.Append("SWMAXRESETERRRESOL int, AVERAGESPANERRORRESOL int, AVERAGEZEROERRORRESOL int, MAXIMUMHYSTERESISRESOL int, MAXIMUMNONLINEARITYRESOL int, ")
                sqlStr.Append("SWMAXIMUMDEADBANDRESOL int, SWMINIMUMDEADBANDRESOL int, SWAVERAGEDEADBANDRESOL int, SWSTDDEVDEADBANDRESOL int, ")
                sqlStr.Append("SWMAXIMUMSETPOINTRESOL int, SWMINIMUMSETPOINTRESOL int, SWAVERAGESETPOINTRESOL int, SWSTDDEVSETPOINTRESOL int,")
                sqlStr.Append("SWMAXIMUMRESETPOINTRESOL int, SWMINIMUMRESETPOINTRESOL int, SWAVERAGERESETPOINTRESOL int, SWSTDDEVRESETPOINTRESOL int, ")
                sqlStr.Append("SWAVGSETERRORRESOL int, SWAVGRESETERRORRESOL int, SWMAXPOSSETERRRESOL int, SWMAXNEGSETERRRESOL int, ")
                sqlStr.Append("SWMAXPOSRESETERRRESOL int, SWMAXNEGRESETERRRESOL int, SWSTDDEVOFAVGSETPOINTRESOL int, SWSTDDEVOFAVGRESETPOINTRESOL int, ")
                sqlStr.Append("SWSTDDEVOFAVGDEADBANDRESOL int, SCAREPEATABILITYSTDDEVRESOL int, SCAMINWEIGHTSTDDEVRESOL int, SCAMINWEIGHTUNCERTRESOL int, ")
                sqlStr.Append("ICALIBTEMPRESOL int, OCALIBTEMPRESOL int, RJTEMPRESOL int, DEVTEMPRESOL int, ")
                sqlStr.Append("ENVTEMPRESOL int, ENVHUMIRESOL int, ENVPRESSURERESOL int, ENVTEMPAFTERRESOL int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'CalRepeatAverage
                sqlStr.Append("ALTER TABLE CALREPEATAVERAGE ADD  MAXERRORRESOL int, AVERAGESPANERRORRESOL int, AVERAGEZEROERRORRESOL int, MAXIMUMHYSTERESISRESOL int, ")
                sqlStr.Append("MAXIMUMNONLINEARITYRESOL int, ICALIBTEMPRESOL int, OCALIBTEMPRESOL int, RJTEMPRESOL int, DEVTEMPRESOL int, ")
                sqlStr.Append("ENVTEMPRESOL int, ENVHUMIRESOL int, ENVPRESSURERESOL int, ENVTEMPAFTERRESOL int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'RegularAverageResults
                sqlStr.Append("ALTER TABLE REGULARAVERAGERESULT ADD ABSOLUTEERRORRESOL int, STDDEVIATIONRESOL int, ABSOLUTESTDDEVIATIONRESOL int, ABSOLUTESTDDEVOFAVGRESOL int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'SwitchAverageResults
                sqlStr.Append("ALTER TABLE SWITCHAVERAGERESULT ADD ABSOLUTESETERRORRESOL int, SETSTDDEVIATIONRESOL int, ABSOLUTESETSTDDEVRESOL int, ABSOLUTESETSTDDEVOFAVGRESOL int, ")
                sqlStr.Append("ABSOLUTERESETERRORRESOL int, RESETSTDDEVIATIONRESOL int, ABSOLUTERESETSTDDEVRESOL int, ABSOLUTERESETSTDDEVOFAVGRESOL int, ")
                sqlStr.Append("DEADBANDRESOL int, DEADBANDSTDDEVIATIONRESOL int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            End If

            ' change reporttext for standard deviation fields
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Results.SWSTDDEVOFAVERAGESETPOINT' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblSetStdDev'", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Results.SWSTDDEVSETPOINT' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblSetStdDev'", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Results.SWSTDDEVOFAVERAGERESETPOINT' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblResetStdDev'", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Results.SWSTDDEVRESETPOINT' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblResetStdDev'", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Switches.SETSTDDEVIATION' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblSetStdDev'", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE REPORTVARIABLEPATH='Switches.RESETSTDDEVIATION' AND LANGUAGEFILEPATH='/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblResetStdDev'", connection, transaction)

            ' The set-point and reset-point averages now point to report labels under
            ' ADDEDTEXTVARIABLES, and SWSTDDEVSETPOINT and SWSTDDEVRESETPOINT move to the error
            ' standard deviation labels in the same form. Switches.SETSTDDEVIATION and
            ' RESETSTDDEVIATION keep the label names lblSetStdDev and lblResetStdDev but now under
            ' the reports path.
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SWSTDDEVOFAVERAGESETPOINT','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblAvgSetStdDev')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SWSTDDEVOFAVERAGERESETPOINT','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblAvgResetStdDev')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SWSTDDEVSETPOINT','/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblSetErrorStdDev')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SWSTDDEVRESETPOINT','/CLIENT_SIDE/FORMS/ResultSwitchProperty/lblResetErrorStdDev')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Switches.SETSTDDEVIATION','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblSetStdDev')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Switches.RESETSTDDEVIATION','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblResetStdDev')", connection, transaction)


            ' add resolution fields for scaling reject tolerances
            'these fields are now used to provide the correct formatting when these values are displayed on reports and history pages.
            If IsOracle Then
                'new resolution fields
                sqlStr.Length = 0 'CalProcedure
                ' CALPROCEDURE and CALPROCEDUREHISTORY receive the same nine columns, numbered 2
                ' to 10 with no number 1, so the copy updates further down can run on both tables
                ' in the same form.
                sqlStr.Append("ALTER TABLE CALPROCEDURE ADD SCALEREJECTIFERRORRESOLUTION2 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION3 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION4 NUMBER(10) ")
                sqlStr.Append("ADD SCALEREJECTIFERRORRESOLUTION5 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION6 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION7 NUMBER(10)  ")
                sqlStr.Append("ADD SCALEREJECTIFERRORRESOLUTION8 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION9 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION10 NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                sqlStr.Length = 0 'CalProcedureHistory
                sqlStr.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SCALEREJECTIFERRORRESOLUTION2 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION3 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION4 NUMBER(10) ")
                sqlStr.Append("ADD SCALEREJECTIFERRORRESOLUTION5 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION6 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION7 NUMBER(10)  ")
                sqlStr.Append("ADD SCALEREJECTIFERRORRESOLUTION8 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION9 NUMBER(10) ADD SCALEREJECTIFERRORRESOLUTION10 NUMBER(10)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            Else 'SQL SERVER
                sqlStr.Length = 0 'CalProcedure
                sqlStr.Append("ALTER TABLE CALPROCEDURE ADD SCALEREJECTIFERRORRESOLUTION2 int, SCALEREJECTIFERRORRESOLUTION3 int, SCALEREJECTIFERRORRESOLUTION4 int, ")
                sqlStr.Append("SCALEREJECTIFERRORRESOLUTION5 int, SCALEREJECTIFERRORRESOLUTION6 int, SCALEREJECTIFERRORRESOLUTION7 int, ")
                sqlStr.Append("SCALEREJECTIFERRORRESOLUTION8 int, SCALEREJECTIFERRORRESOLUTION9 int, SCALEREJECTIFERRORRESOLUTION10 int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'CalProcedureHistory
                sqlStr.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SCALEREJECTIFERRORRESOLUTION2 int, SCALEREJECTIFERRORRESOLUTION3 int, SCALEREJECTIFERRORRESOLUTION4 int, ")
                sqlStr.Append("SCALEREJECTIFERRORRESOLUTION5 int, SCALEREJECTIFERRORRESOLUTION6 int, SCALEREJECTIFERRORRESOLUTION7 int, ")
                sqlStr.Append("SCALEREJECTIFERRORRESOLUTION8 int, SCALEREJECTIFERRORRESOLUTION9 int, SCALEREJECTIFERRORRESOLUTION10 int")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            End If

            'insert 0 into resolution reporttextlinks
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION2','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION3','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION4','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION5','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION6','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION7','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION8','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION9','0')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.SCALEREJECTIFERRORRESOLUTION10','0')", connection, transaction)

            'fill in the new fields into the procedures using the existing values
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION2=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR2 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION3=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR3 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION4=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR4 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION5=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR5 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION6=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR6 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION7=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR7 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION8=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR8 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION9=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR9 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALEREJECTIFERRORRESOLUTION10=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR10 IS NOT NULL", connection, transaction)

            ' Applies the same copy rule to the history table, so stored procedure versions get
            ' their numbered resolutions the same way the current procedures do.
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION2=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR2 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION3=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR3 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION4=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR4 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION5=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR5 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION6=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR6 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION7=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR7 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION8=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR8 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION9=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR9 IS NOT NULL", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALEREJECTIFERRORRESOLUTION10=SCALEREJECTIFERRORRESOLUTION WHERE SCALEREJECTIFERROR10 IS NOT NULL", connection, transaction)

            ' remove the binary option and add mobile password fields and choices for biometric and numericpin
            Me._updateProgressBar(82)
            ' Adds mobile user and supervisor flags, a password, a salt and a password date to
            ' PERSON, and the password and salt to PASSWORDHISTORY. Sizes match between the two
            ' tables at 48 and 32, and on Oracle they are counted in characters, not bytes.
            If IsOracle Then
                sqlStr.Length = 0 'PERSON
                sqlStr.Append("ALTER TABLE PERSON ADD ISMOBILEUSER NUMBER(3) ADD ISMOBILESUPERVISOR NUMBER(3) ADD MOBILEPASSWORD varchar2(48 CHAR) ADD MOBILEPASSWORDSALT varchar2(32 CHAR) ADD MOBILEPASSWORDDATE date")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                sqlStr.Length = 0 'PasswordHistory
                sqlStr.Append("ALTER TABLE PASSWORDHISTORY ADD MOBILEPASSWORD varchar2(48 CHAR) ADD MOBILEPASSWORDSALT varchar2(32 CHAR)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            Else 'SQL SERVER
                sqlStr.Length = 0 'PERSON
                sqlStr.Append("ALTER TABLE PERSON ADD ISMOBILEUSER tinyint, ISMOBILESUPERVISOR tinyint, MOBILEPASSWORD nvarchar(48), MOBILEPASSWORDSALT nvarchar(32), MOBILEPASSWORDDATE datetime")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'PasswordHistory
                sqlStr.Append("ALTER TABLE PASSWORDHISTORY ADD MOBILEPASSWORD nvarchar(48), MOBILEPASSWORDSALT nvarchar(32)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            End If

            ' Mobile security and calibration time editing become actions -1055 and -8620. Only
            ' -8620 is given to groups, just below.
            desc = Me.GetTruncatedActionText("ACTION_-1055", "Option maintain - Mobile Security")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-1055, ? ,0,1)", "NAME", desc, connection, transaction)
            desc = Me.GetTruncatedActionText("ACTION_-8620", "Manual entry - Calibration time edit")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-8620, ? ,0,1)", "NAME", desc, connection, transaction)

            'add -8620 to all pgrp links that contain -551
            For Each pgrp As Integer In pgrpCodes
                sqlStr.Length = 0
                ' The -8620 link goes to the same group list used for -551, read at the start, so
                ' both actions reach exactly the same groups.
                sqlStr.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-8620, " & pgrp.ToString & ")")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            Next

            ' user action for calibration lock/unlock
            Me._updateProgressBar(85)
            ' Lock and unlock become separate actions -9110 and -9111. Neither is linked to any
            ' group here.
            desc = Me.GetTruncatedActionText("ACTION_-9110", "Calibration - Lock")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-9110, ? ,0,1)", "NAME", desc, connection, transaction)
            desc = Me.GetTruncatedActionText("ACTION_-9111", "Calibration - Unlock")
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-9111, ? ,0,1)", "NAME", desc, connection, transaction)

            ' Here only the statement text differs between the databases, so the builder is
            ' emptied once before the branch and executed once after it. The four lock columns
            ' start as NULL on existing events.
            sqlStr.Length = 0 'EventHistory
            If IsOracle Then
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD LOCKED NUMBER(3) ADD LOCKEDTIME DATE ADD LOCKEDUTCTIME DATE ADD LOCKEDBY varchar2(20 CHAR)")
            Else
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD LOCKED tinyint, LOCKEDTIME datetime, LOCKEDUTCTIME datetime, LOCKEDBY nvarchar(20)")
            End If
            Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

            'EMDAS-129 'three new tables 
            Me._updateProgressBar(87)
            ' The status lookup tables are created before the columns that reference them, because
            ' a foreign key needs its target table to exist. On Oracle each constraint is its own
            ' ADD clause naming its column; on SQL Server it is declared inline on the new column
            ' with NOT FOR REPLICATION.
            If IsOracle Then
                sqlStr.Length = 0 'dictionary for reading statuses
                ' VALUE is 128 characters here but nvarchar(64) in the SQL Server branch. Every
                ' fixed value inserted later fits within 64 characters.
                sqlStr.Append("CREATE TABLE READINGSTATUSES (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                sqlStr.Append("CONSTRAINT PK_READINGSTATUSES PRIMARY KEY(CODE))")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'change existing columns
                '1. update REGULARRESULTPOINTtable
                sqlStr.Append("ALTER TABLE REGULARRESULTPOINT ADD INPUTREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_REGULARRESULT_IREADSTATUS FOREIGN KEY(INPUTREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                sqlStr.Append("ADD OUTPUTREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_REGULARRESULT_OREADSTATUS FOREIGN KEY(OUTPUTREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                ' REMARK is widened to 256 characters on the regular and scaling result point
                ' tables. SWITCHRESULTPOINT instead has REMARK added at that size in the ALTER
                ' TABLE just below.
                Me.ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT MODIFY REMARK varchar2(256 CHAR)", connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE SCALERESULTPOINT ADD INPUTREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_SCALERESULT_IREADSTATUS FOREIGN KEY(INPUTREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                sqlStr.Append("ADD OUTPUTREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_SCALERESULT_OREADSTATUS FOREIGN KEY(OUTPUTREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE SCALERESULTPOINT MODIFY REMARK varchar2(256 CHAR)", connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE SWITCHRESULTPOINT ADD SETREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_SWITCHRESULT_SETREADSTATUS FOREIGN KEY(SETREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                sqlStr.Append("ADD RESETREADINGSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_SWITCHRESULT_RESREADSTATUS FOREIGN KEY(RESETREADINGSTATUSCODE) REFERENCES READINGSTATUSES(CODE) ")
                sqlStr.Append("ADD REMARK varchar2(256 CHAR)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)


                sqlStr.Length = 0
                sqlStr.Append("CREATE TABLE ADDITIONALERRORSTATUSES (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                sqlStr.Append("CONSTRAINT PK_ADDITIONALERRORSTATUSES PRIMARY KEY(CODE))")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0
                ' INCOMPLETECALIBRATION is a plain flag with no constraint.
                ' ADDITIONALERRORSTATUSCODE, once its constraint is in place, may only hold a code
                ' present in ADDITIONALERRORSTATUSES, or NULL.
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD INCOMPLETECALIBRATION NUMBER(3) ")
                sqlStr.Append("ADD ADDITIONALERRORSTATUSCODE NUMBER(10) ")
                sqlStr.Append("ADD CONSTRAINT FK_CALREPEAT_ADDERRORSTATUS FOREIGN KEY(ADDITIONALERRORSTATUSCODE) REFERENCES ADDITIONALERRORSTATUSES(CODE) ")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPOINT MODIFY REMARK varchar2(256 CHAR)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPOINTHISTORY MODIFY REMARK varchar2(256 CHAR)", connection, transaction)

            Else
                sqlStr.Length = 0 'dictionary for reading statuses
                ' The SQL Server tables declare the primary key inline on CODE instead of as a
                ' named constraint, but the key column, the value and removed columns, and the
                ' codes inserted later are the same on both databases.
                sqlStr.Append("CREATE TABLE READINGSTATUSES (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0 'change existing columns
                '1. update REGULARRESULTPOINTtable
                sqlStr.Append("ALTER TABLE REGULARRESULTPOINT ")
                sqlStr.Append("ADD INPUTREADINGSTATUSCODE int CONSTRAINT FK_REGULARRESULT_INREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION, ")
                sqlStr.Append("OUTPUTREADINGSTATUSCODE int CONSTRAINT FK_REGULARRESULT_OUTREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ALTER COLUMN REMARK nvarchar(256)", connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE SCALERESULTPOINT ")
                sqlStr.Append("ADD INPUTREADINGSTATUSCODE int CONSTRAINT FK_SCALERESULT_INREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION, ")
                sqlStr.Append("OUTPUTREADINGSTATUSCODE int CONSTRAINT FK_SCALERESULT_OUTREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE SCALERESULTPOINT ALTER COLUMN REMARK nvarchar(256)", connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE SWITCHRESULTPOINT ")
                sqlStr.Append("ADD SETREADINGSTATUSCODE int CONSTRAINT FK_SWITCHRESULT_SETREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION, ")
                sqlStr.Append("RESETREADINGSTATUSCODE int CONSTRAINT FK_SWITCHRESULT_RESETREADINGSTATUS FOREIGN KEY REFERENCES READINGSTATUSES(CODE) NOT FOR REPLICATION, ")
                sqlStr.Append("REMARK nvarchar(256)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("CREATE TABLE ADDITIONALERRORSTATUSES (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD INCOMPLETECALIBRATION tinyint, ")
                sqlStr.Append("ADDITIONALERRORSTATUSCODE int CONSTRAINT FK_CALREPEATHISTORY_ADDITIONALERRORSTATUS FOREIGN KEY REFERENCES ADDITIONALERRORSTATUSES(CODE) NOT FOR REPLICATION")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPOINT ALTER COLUMN REMARK nvarchar(256)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPOINTHISTORY ALTER COLUMN REMARK nvarchar(256)", connection, transaction)
            End If

            'reading and additional errors statuses table need to contain fixed data without possibility for editing
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(0,'NoError',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(1,'MeasurementOverrange',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(2,'MeasurementUnderrange',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(3,'FrequencyMeasUnknown',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(4,'GenOverLoad',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(8,'GenHighCurrent',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(12,'GenLowCurrent',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(16,'HotTemperature',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(32,'ColdTemperature',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(48,'BadTemperature',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(64,'RjOverrange',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(128,'RjUnderrange',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(1024,'ValueNotAvailable',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO READINGSTATUSES(CODE,VALUE,REMOVED) VALUES(65535,'SkippedValue',0)", connection, transaction)

            ' Additional error statuses use consecutive codes 0 to 3, with 0 as the no-error
            ' entry.
            Me.ExecuteConversionSentence("INSERT INTO ADDITIONALERRORSTATUSES(CODE,VALUE,REMOVED) VALUES(0,'NoAdditionalError',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO ADDITIONALERRORSTATUSES(CODE,VALUE,REMOVED) VALUES(1,'PassedAdjust',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO ADDITIONALERRORSTATUSES(CODE,VALUE,REMOVED) VALUES(2,'PassedDoNotAdjust',0)", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO ADDITIONALERRORSTATUSES(CODE,VALUE,REMOVED) VALUES(3,'FailedExceptionReport',0)", connection, transaction)

            ' Every existing result point is set to code 0, which exists by now; run before the
            ' inserts above, these updates would violate the foreign keys. Rows added later must
            ' supply their own code, because the new columns declare no default.
            Me.ExecuteConversionSentence("UPDATE REGULARRESULTPOINT SET INPUTREADINGSTATUSCODE = 0, OUTPUTREADINGSTATUSCODE = 0", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE SCALERESULTPOINT SET INPUTREADINGSTATUSCODE = 0, OUTPUTREADINGSTATUSCODE = 0", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE SWITCHRESULTPOINT SET SETREADINGSTATUSCODE = 0, RESETREADINGSTATUSCODE = 0", connection, transaction)

            'EMDASSUP-574 Nominal Variables - Fuctions name & calcul definition
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.NOMINALREMARKS','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalInstruction')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.NOMINALECCENTRICITYREMARKS','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalEccentricityInstruction')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.NOMINALREPEATABILITYREMARKS','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalRepeatabilityInstruction')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.NOMINALMINWEIGHTREMARKS','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalMinWeightInstruction')", connection, transaction)

            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Process_Instruments.NOMINALREMARK','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalInstruction')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Weighing_Instruments.NOMINALREMARK','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblNominalInstruction')", connection, transaction)

            'EMDASSUP-564
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE (REPORTVARIABLEPATH = 'Process_Instruments.REMARK' AND LANGUAGEFILEPATH = '/CLIENT_SIDE/UNIVERSAL/grid_remark')", connection, transaction)
            Me.ExecuteConversionSentence("DELETE FROM REPORTTEXTLINK WHERE (REPORTVARIABLEPATH = 'Weighing_Instruments.REMARK' AND LANGUAGEFILEPATH = '/CLIENT_SIDE/UNIVERSAL/grid_remark')", connection, transaction)

            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Process_Instruments.REMARK','/CLIENT_SIDE/UNIVERSAL/grid_note')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Weighing_Instruments.REMARK','/CLIENT_SIDE/UNIVERSAL/grid_note')", connection, transaction)


            'EMDASSUP-1101
            If IsOracle Then
                sqlStr.Length = 0
                ' DATABASEGUID is sized 36, which fits a GUID in its usual hyphenated text form.
                ' It is added empty and is not filled here.
                sqlStr.Append("ALTER TABLE INFO ADD DATABASEGUID varchar2(36 CHAR)")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            Else
                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE INFO ADD DATABASEGUID nvarchar(36)")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            End If


            'EMDASSUP-1234
            If IsOracle Then
                sqlStr.Length = 0
                ' SHOWDATEONLY goes on both the repeat history and event history tables, in one
                ' statement per table on each database.
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD SHOWDATEONLY NUMBER(3)")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD SHOWDATEONLY NUMBER(3)")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            Else
                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD SHOWDATEONLY tinyint")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD SHOWDATEONLY tinyint")
                Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)
            End If
            sqlStr.Length = 0
            ' Existing rows are set to 0 only after the column exists on either database, which is
            ' why these updates sit after the branch and run for both.
            sqlStr.Append("UPDATE CALREPEATHISTORY SET SHOWDATEONLY = 0")
            Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

            sqlStr.Length = 0
            sqlStr.Append("UPDATE EVENTHISTORY SET SHOWDATEONLY = 0")
            Me.ExecuteConversionSentence(sqlStr.ToString(), connection, transaction)

            'EMDASSUP-1200
            Me._updateProgressBar(90)
            sqlStr.Length = 0
            If IsOracle Then
                ' CMXVERSION stays NULL on existing events, while ROUNDAWAYFROMZERO is set to 0
                ' just after.
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD CMXVERSION varchar2(32 CHAR) ADD ROUNDAWAYFROMZERO NUMBER(3)")
            Else
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD CMXVERSION nvarchar(32), ROUNDAWAYFROMZERO tinyint")
            End If
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            sqlStr.Length = 0
            sqlStr.Append("UPDATE EVENTHISTORY SET ROUNDAWAYFROMZERO = 0")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            If IsOracle Then
                sqlStr.Length = 0
                ' Two user ID columns of 20 characters are added to repeat history. Existing rows
                ' keep NULL in both.
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD MADEBYUSERID varchar2(20 CHAR) ADD MADEBYUSERID2 varchar2(20 CHAR)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            Else
                sqlStr.Length = 0
                sqlStr.Append("ALTER TABLE CALREPEATHISTORY ADD MADEBYUSERID nvarchar(20), MADEBYUSERID2 nvarchar(20)")
                Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)
            End If

            'EMDASSUP-882, reporttextlinks for repeat and history page fields Made by User ID and Made by User ID 2
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.MADEBYUSERID','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblCalibratedByID')", connection, transaction)
            Me.ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.MADEBYUSERID2','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblCalibratedByID')", connection, transaction)

            '10190: new calibration model and cleanup elvilix code modelcode inconsistencies
            'nominal calibrator a POC8
            Me.SystemCodeGenerationSetting("CALMODEL", False, connection, transaction)
            Me.InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_POC_Calibrator", "Automatic Pressure Controller"), "-1500,-1,'POC8',?,1,0,0)", connection, transaction)
            Me.SystemCodeGenerationSetting("CALMODEL", True, connection, transaction)
            Me.SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
            ' Looked up once and used twice in the barometric module's fragment. Since it lands
            ' inside quoted SQL literals, DuplicateApostrophe doubles any apostrophe in the
            ' translation to keep the statement text valid.
            Dim barometric As String = Me.uiText.GetUniversalText("DBconv_barometric", "Barometric")
            'nominal POC pressure modules
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15001,'350mbar/5psi',?,'350mbar/5psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15002,'1bar/14.5psi',?,'1bar/14.5psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15003,'6bar/87psi',?,'6bar/87psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15004,'20bar/290psi',?,'20bar/290psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15005,'100bar/1450psi',?,'100bar/1450psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15006,'210bar/3045psi',?,'210bar/3045psi',256,0,1,0)", connection, transaction)
            Me.InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC8-P", "POC8 Pressure Module"), "-15007,'" & ValleRo.Helpers.DuplicateApostrophe(barometric) & "',?,'" & ValleRo.Helpers.DuplicateApostrophe(barometric) & "',256,0,1,0)", connection, transaction)
            Me.SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)
            'add new model to the compatibility
            Me.Insert_CALMODMODEL("-1500,-15001", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15002", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15003", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15004", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15005", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15006", connection, transaction)
            Me.Insert_CALMODMODEL("-1500,-15007", connection, transaction)
            'add to the standard range
            Dim measured As String = Me.uiText.GetUniversalText("DBconv_spec_measured", "measured")
            Dim gauge As String = Me.uiText.GetUniversalText("DBconv_ptype_gauge", "gauge")
            Dim abs As String = Me.uiText.GetUniversalText("DBconv_ptype_abs", "abs")
            ' Each module gets a gauge range and an absolute range, except -15007, which gets only
            ' an absolute one. The second text becomes the range name: with the default texts this
            ' first call yields gauge/-35-35/measured. The limits grow with the module; for
            ' example, -15004 runs gauge -100 to 2000 and abs 0 to 2100.
            StdRangeAdd("-15001,-1500,?,-2,-1,-35,35,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.014,3,NULL,NULL,1,0", gauge & "/-35-35/" & measured, connection, transaction)
            StdRangeAdd("-15001,-1500,?,-2,-1,0,70,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.034,3,NULL,NULL,1,0", abs & "/0-70/" & measured, connection, transaction)

            StdRangeAdd("-15002,-1500,?,-2,-1,-100,100,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.04,2,NULL,NULL,1,0", gauge & "/-100-100/" & measured, connection, transaction)
            StdRangeAdd("-15002,-1500,?,-2,-1,0,200,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.06,2,NULL,NULL,1,0", abs & "/0-200/" & measured, connection, transaction)

            StdRangeAdd("-15003,-1500,?,-2,-1,-100,600,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.14,2,NULL,NULL,1,0", gauge & "/-100-600/" & measured, connection, transaction)
            StdRangeAdd("-15003,-1500,?,-2,-1,0,700,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.16,2,NULL,NULL,1,0", abs & "/0-700/" & measured, connection, transaction)

            StdRangeAdd("-15004,-1500,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.42,2,NULL,NULL,1,0", gauge & "/-100-2000/" & measured, connection, transaction)
            StdRangeAdd("-15004,-1500,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.44,2,NULL,NULL,1,0", abs & "/0-2100/" & measured, connection, transaction)

            StdRangeAdd("-15005,-1500,?,-2,-1,-100,10000,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,2.02,2,NULL,NULL,1,0", gauge & "/-100-10000/" & measured, connection, transaction)
            StdRangeAdd("-15005,-1500,?,-2,-1,0,10100,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,2.04,2,NULL,NULL,1,0", abs & "/0-10100/" & measured, connection, transaction)

            StdRangeAdd("-15006,-1500,?,-2,-1,-100,21000,-21,1,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,4.22,2,NULL,NULL,1,0", gauge & "/-100-21000/" & measured, connection, transaction)
            StdRangeAdd("-15006,-1500,?,-2,-1,0,21100,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,4.24,2,NULL,NULL,1,0", abs & "/0-21100/" & measured, connection, transaction)

            ' The barometric range runs from 55.2 to 117.2, so with the default texts its name is
            ' abs/55.2-117.2/measured.
            StdRangeAdd("-15007,-1500,?,-2,-1,55.2,117.2,-21,4,NULL,NULL,NULL,NULL,15,45,15,45,NULL,NULL,-10,0.02,2,NULL,NULL,1,0", abs & "/55.2-117.2/" & measured, connection, transaction)

            ' set reference side code to primary for all pressure procedures
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET REFERENCESIDECODE = 1 WHERE CODE IN (SELECT CODE FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHERE FUNC.EVENTCLASSCODE = 2)", connection, transaction)

            ' set error type and resolution to null for all single value procedures
            Me.ExecuteConversionSentence("UPDATE CALPROCEDURE SET ERRORTYPECODE = NULL, REFERENCESIDECODE = NULL, ERRORRESOLUTION = NULL, SUPERPOSMETHODCODE= NULL WHERE CODE IN (SELECT CODE FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHERE FUNC.EVENTCLASSCODE = 5)", connection, transaction)

            'EMDAS-906 - Enlarge CalProcedure notes
            If IsOracle Then
                ' Oracle limits these notes to 4000 bytes, which holds fewer than 4000 characters
                ' when text uses multi-byte characters. SQL Server's NVARCHAR(4000) counts
                ' characters instead.
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE MODIFY BEFORENOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE MODIFY ADJUSTNOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE MODIFY AFTERNOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE MODIFY CHECKLISTDESCRIPTION VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY MODIFY BEFORENOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY MODIFY ADJUSTNOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY MODIFY AFTERNOTE VARCHAR2(4000 BYTE)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY MODIFY CHECKLISTDESCRIPTION VARCHAR2(4000 BYTE)", connection, transaction)
            Else
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN BEFORENOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN ADJUSTNOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN AFTERNOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ALTER COLUMN CHECKLISTDESCRIPTION NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN BEFORENOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN ADJUSTNOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN AFTERNOTE NVARCHAR(4000)", connection, transaction)
                Me.ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ALTER COLUMN CHECKLISTDESCRIPTION NVARCHAR(4000)", connection, transaction)
            End If

            'EMDAS-292 
            'If the model is compliant with a previous model but is better for a gaseous medium, 
            'provide this model as an exclusive model with no uncertainty values for use with 
            'fluid type gas and any gas immersion medium only
            If IsOracle Then
                ' The column is added, set to 0 on every row, then set to 1 for a fixed list of
                ' model codes that includes the new barometric module -15007. Running the 0 update
                ' last would clear those flags.
                Me.ExecuteConversionSentence("ALTER TABLE MODULEMODEL ADD EXCLUDEUNCERTAINTY NUMBER(3)", connection, transaction)
            Else
                Me.ExecuteConversionSentence("ALTER TABLE MODULEMODEL ADD EXCLUDEUNCERTAINTY tinyint", connection, transaction)
            End If

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 0 ", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-15007'", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-14010'", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-982'", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-956'", connection, transaction)
            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-910'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-810'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-710'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-610'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-510'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-170'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-150'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-20'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-1'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-9010'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-3007'", connection, transaction)

            Me.ExecuteConversionSentence("UPDATE MODULEMODEL SET EXCLUDEUNCERTAINTY = 1 WHERE CODE = '-59'", connection, transaction)


            ' Runs on the same connection and transaction as every other step, so its changes
            ' commit or roll back together with the rest.
            Me.EntityRecordCorrection(connection, transaction)

            'EMDAS-605 Intepolation
            sqlStr.Length = 0
            If IsOracle Then
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD INTERPOLATIONMODE NUMBER(10)")
            Else
                sqlStr.Append("ALTER TABLE EVENTHISTORY ADD INTERPOLATIONMODE int")
            End If
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            sqlStr.Length = 0
            ' Every event first gets mode 0, then events whose code appears in FUNCHISTORY with
            ' TRANSFCODE 64 get mode 1. Reversing the two updates would leave every event at 0.
            sqlStr.Append("UPDATE EVENTHISTORY SET INTERPOLATIONMODE = 0")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            sqlStr.Length = 0
            sqlStr.Append("UPDATE EVENTHISTORY SET INTERPOLATIONMODE = 1 WHERE EVENTCODE IN (SELECT EVENTCODE FROM FUNCHISTORY WHERE TRANSFCODE = 64)")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            'EMDAS-190  
            'change the label in range 100 and in case of interpolation ranges the range name
            sqlStr.Length = 0
            ' Only ranges of module model -14001 in unit -8 whose top value is exactly 183600000
            ' change, to a top of 99999999 and the name cph/18000000-99999999/measured with the
            ' default text. Because the WHERE tests the old top value, a row already changed is
            ' not matched again.
            sqlStr.Append("UPDATE STDRANGE SET RANGENAME = 'cph/18000000-99999999/" & ValleRo.Helpers.DuplicateApostrophe(measured) & "', RANGE100 = 99999999 WHERE MODULEMODELCODE = -14001 AND RANGE100 = 183600000 AND RANGEUNITCODE = -8")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            sqlStr.Length = 0
            ' MODRANGE rows are found through CALMODULE, picking modules whose model is -14001,
            ' because MODRANGE is filtered here by CALMODULECODE rather than by model.
            sqlStr.Append("UPDATE MODRANGE SET RANGENAME = 'cph/18000000-99999999/" & ValleRo.Helpers.DuplicateApostrophe(measured) & "', RANGE100 = 99999999 WHERE RANGE100 = 183600000 AND RANGEUNITCODE = -8 AND CALMODULECODE IN (SELECT CODE FROM CALMODULE WHERE MODMODELCODE = -14001)")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            ' The -14002 pair below uses the same name pattern with the sourced text, and matches
            ' an old top value of 180000000 instead.
            Dim sourced As String = Me.uiText.GetUniversalText("DBconv_spec_sourced", "sourced")

            sqlStr.Length = 0
            sqlStr.Append("UPDATE STDRANGE SET RANGENAME = 'cph/18000000-99999999/" & ValleRo.Helpers.DuplicateApostrophe(sourced) & "', RANGE100 = 99999999 WHERE MODULEMODELCODE = -14002 AND RANGE100 = 180000000 AND RANGEUNITCODE = -8")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

            sqlStr.Length = 0
            sqlStr.Append("UPDATE MODRANGE SET RANGENAME = 'cph/18000000-99999999/" & ValleRo.Helpers.DuplicateApostrophe(sourced) & "', RANGE100 = 99999999 WHERE RANGE100 = 180000000 AND RANGEUNITCODE = -8 AND CALMODULECODE IN (SELECT CODE FROM CALMODULE WHERE MODMODELCODE = -14002)")
            Me.ExecuteConversionSentence(sqlStr.ToString, connection, transaction)

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace.
            ' Nothing is cleaned up here, so the caller receives the failing statement's own
            ' error.
            Throw
        End Try
    End Sub


#End Region


#End Region

End Class
