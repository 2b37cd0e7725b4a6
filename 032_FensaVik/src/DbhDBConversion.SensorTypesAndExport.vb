' Upgrades an existing database in one pass, using the caller's connection and transaction, and
' switches between Oracle text and T-SQL text wherever the two differ. It adds columns to
' CALMODULE, CALPROCEDURE and CALPROCEDUREHISTORY and fills them. It adds action -550 and links it
' to each person group read back from PERSONGROUP. It adds and renames MEASUNIT rows, then creates
' the LAYOUTEXPORT table and fills it with default rows. It then inserts fixed SENSORTYPE rows and
' the data for model -90: one CALMODEL row, six MODULEMODEL rows, their CALMODMODEL pairs and a
' long run of StdRangeAdd range rows, each placed after the model and module rows it names. The
' progress value 18 is reported only if no exception leaves the method body.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text

Imports ValleRo
Imports ValleRo.ContextDef
Imports ValleRo.ValleRoConst
Imports ValleRo.GridCtlAppDef.AppDefConstants
Imports ValleRo.Resources

Imports ValleRo.ExceptionPublisher

Partial Public Class DbhDBConversion
    Inherits DbhBase

    ''' <summary>
    ''' Expects an open connection with a transaction already begun on it. Every statement is issued
    ''' on that pair, and nothing here commits or rolls back, so the caller owns the outcome. The
    ''' order of the steps matters: columns exist before they are filled, LAYOUTEXPORT and its
    ''' foreign key exist before its rows, and the CALMODEL and MODULEMODEL rows exist before the
    ''' rows that name them.
    ''' </summary>
    Private Sub ConvertToVersion_1_19(ByVal connection As OleDbConnection, ByVal transaction As _
            OleDbTransaction)

        ' One builder holds the text of nearly every statement, and each use starts by setting
        ' Length to 0, which empties it in place. Without that reset, the new statement would be
        ' appended to the previous one and both would be sent as one invalid command.
        Dim strQuery As New StringBuilder
        ' This is the only command object the method creates itself, and it is used for the
        ' PERSONGROUP select. All other statements go through the ExecuteConversion helpers, which
        ' receive the connection and transaction instead.
        Dim cmd As IDbCommand = Nothing
        ' Starts as Nothing so the Finally block of the PERSONGROUP read can tell whether
        ' ExecuteReader ever returned a reader before it calls Close.
        Dim dataReader As IDataReader = Nothing

        ' The outer handler only rethrows, so any exception ends the method with its original type
        ' and stack trace, and the progress call at the end is skipped.
        Try
            'Add new field AUTOMATICSPECS to table CALMODULE
            If Helpers.IsOracle Then
                ' In the Oracle branch the new CALMODULE column is NUMBER(3). On Oracle each DDL
                ' statement such as this ALTER commits implicitly, so a later rollback of the
                ' caller's transaction does not remove the column.
                strQuery.Length = 0
                strQuery.Append("ALTER TABLE CALMODULE ADD AUTOMATICSPECS NUMBER(3)")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            Else
                ' In the T-SQL branch, tinyint holds 0 to 255, while NUMBER(3) holds up to three
                ' digits with a sign. Values written to this column must stay within 0 to 255 to
                ' behave the same on both databases.
                strQuery.Length = 0
                strQuery.Append("ALTER TABLE CALMODULE ADD AUTOMATICSPECS tinyint")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            End If
            ' Runs for both databases after the column is added, so every existing CALMODULE row
            ' gets 0 instead of NULL in AUTOMATICSPECS. Placed before the ALTER it would fail,
            ' because the column would not exist yet.
            ExecuteConversionSentence("UPDATE CALMODULE SET AUTOMATICSPECS = 0", connection, transaction)
            '18/09/2013 PAMS-464
            If Not Helpers.IsOracle Then
                ' ISNUMERIC is a T-SQL function, which is why these two cleanups run only outside
                ' Oracle. The handler rethrows with a bare Throw, so a failure here goes on to the
                ' outer handler and then to the caller unchanged.
                Try
                    ' Worked example: a FREQTRIG of 'abc' gives ISNUMERIC 0 and becomes NULL,
                    ' while '12.5' gives 1 and is kept. Rows that are already NULL are excluded by
                    ' the last condition, so they are not rewritten.
                    ExecuteConversionSentence("UPDATE ENTITY SET FREQTRIG = NULL WHERE ISNUMERIC(FREQTRIG)=0 AND FREQTRIG IS NOT NULL", connection, transaction)
                    ' The same rule applies to FREQAMPLITUDE. The two updates touch different
                    ' columns and do not depend on each other, so their order does not matter.
                    ExecuteConversionSentence("UPDATE ENTITY SET FREQAMPLITUDE = NULL WHERE ISNUMERIC(FREQAMPLITUDE)=0 AND FREQAMPLITUDE IS NOT NULL", connection, transaction)
                Catch ex As Exception
                    Throw
                End Try
            End If

            'Add new Action 'Document Links - modify' (code -550) and link it to every person group
            Dim alPersonGroups As New ArrayList
            strQuery.Length = 0
            ' CODE is fixed at -550, with VIEWONLY 0 and SECURITY 1, and only NAME is a ?
            ' placeholder. A second run of this step therefore sends a duplicate -550 code to the
            ' database.
            strQuery.Append("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-550, ?,0,1)")
            ' NAMEPARAM takes the text returned by GetTruncatedActionText, called with the key
            ' 'ACTION_-550' and the text 'Document Links - modify'. Binding it as a parameter
            ' keeps any quote in that text from breaking the SQL.
            ExecuteConversionSentenceWithParameter(strQuery.ToString(), "NAMEPARAM",
                    GetTruncatedActionText("ACTION_-550", "Document Links - modify"), connection,
                transaction)
            ' All person group codes are read into alPersonGroups before any ACTIONLINK insert.
            ' The open reader has to be closed before the same connection can run further
            ' commands.
            Try
                strQuery.Length = 0
                strQuery.Append("SELECT CODE FROM PERSONGROUP")
                ' The command is given the caller's transaction, because OleDb rejects a command
                ' on a connection with a pending transaction unless that transaction is set on the
                ' command.
                cmd = New OleDbCommand(strQuery.ToString(), connection, transaction)
                ' SingleResult tells the provider that only one result set is expected, which
                ' matches the single SELECT text.
                dataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dataReader.Read()
                    ' Each CODE value is read through IDataRecord and stored as its string form;
                    ' for example, group code 7 is stored as "7". That string is later pasted into
                    ' the insert text as it is.
                    alPersonGroups.Add(TryCast(dataReader, IDataRecord).Item("CODE").ToString())
                End While
            Catch oleEx As OleDbException
            Finally
                ' Closing the reader in Finally frees the connection for the inserts below even
                ' when the read fails. An OleDbException during the read is taken by the empty
                ' Catch above, so the method carries on with whatever codes were read before the
                ' error.
                If Not dataReader Is Nothing Then dataReader.Close()
                ' Releases the select command once its reader is closed; the command is not used
                ' again in this method.
                cmd.Dispose()
            End Try

            ' When no person groups were read, the link step is skipped, but the action row -550
            ' inserted above stays in place.
            If alPersonGroups.Count > 0 Then
                Try
                    ' Adds one ACTIONLINK row per group code, each pairing action -550 with that
                    ' group.
                    For Each pg As String In alPersonGroups
                        strQuery.Length = 0
                        ' The code is concatenated without quotes, so it becomes a numeric
                        ' literal: for group 7 the text is INSERT INTO
                        ' ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-550, 7). An OleDbException in
                        ' any insert ends the loop inside the Catch below and is not passed on.
                        ' Groups after it get no link, while the earlier inserts remain.
                        strQuery.Append("INSERT INTO ACTIONLINK(ACTIONCODE,PGRPCODE) VALUES(-550, " &
                            pg.ToString() & ")")
                        ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                    Next
                Catch oleEx As OleDbException
                End Try
            End If


            'Add SCAMINIMUMWEIGHTKVALUE and USEPREVIOUSCALIBRATIONPOINTS
            If Helpers.IsOracle Then
                strQuery.Length = 0
                ' The Oracle text repeats ADD before each column, while the T-SQL text below uses
                ' one ADD with a comma-separated list. Both add the same two columns to
                ' CALPROCEDURE.
                strQuery.Append("ALTER TABLE CALPROCEDURE " &
                                "ADD SCAMINIMUMWEIGHTKVALUE NUMBER(10) " &
                                "ADD USEPREVIOUSCALIBRATIONPOINTS NUMBER(3)")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            Else
                strQuery.Length = 0
                ' The T-SQL types are int for SCAMINIMUMWEIGHTKVALUE and tinyint for
                ' USEPREVIOUSCALIBRATIONPOINTS, the counterparts of NUMBER(10) and NUMBER(3) in
                ' the Oracle text.
                strQuery.Append("ALTER TABLE CALPROCEDURE " &
                                "ADD SCAMINIMUMWEIGHTKVALUE int, " &
                                "USEPREVIOUSCALIBRATIONPOINTS tinyint")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            End If

            If Helpers.IsOracle Then
                strQuery.Length = 0
                ' CALPROCEDUREHISTORY gets the same two columns with the same types as
                ' CALPROCEDURE, so both tables end up with matching definitions for them.
                strQuery.Append("ALTER TABLE CALPROCEDUREHISTORY " &
                                "ADD SCAMINIMUMWEIGHTKVALUE NUMBER(10) " &
                                "ADD USEPREVIOUSCALIBRATIONPOINTS NUMBER(3)")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            Else
                strQuery.Length = 0
                strQuery.Append("ALTER TABLE CALPROCEDUREHISTORY " &
                                "ADD SCAMINIMUMWEIGHTKVALUE int, " &
                                "USEPREVIOUSCALIBRATIONPOINTS tinyint")
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            End If

            'Set SCAMINIMUMWEIGHTKVALUE in CALPROCEDURE and CALPROCEDUREHISTORY for "SCA" procedures
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCAMINIMUMWEIGHTKVALUE = 3 " &
                                      "where CODE IN " &
                                      "(SELECT CALPROCEDURE.CODE FROM FUNC INNER JOIN " &
                                      "CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (FUNC.EVENTCLASSCODE = 3))",
                                      connection,
                                      transaction)
            ' The CALPROCEDURE update above picks procedures through FUNC where EVENTCLASSCODE is
            ' 3. This one picks history rows through EVENTHISTORY instead, so the class is read
            ' from the history record. Rows of any other class keep NULL in
            ' SCAMINIMUMWEIGHTKVALUE, and both updates need the ALTERs above to have run first.
            ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCAMINIMUMWEIGHTKVALUE = 3 " &
                                      "where EVENTCODE IN " &
                                      "(SELECT EVENTHISTORY.EVENTCODE FROM CALPROCEDUREHISTORY " &
                                      "INNER JOIN EVENTHISTORY ON CALPROCEDUREHISTORY.EVENTCODE = EVENTHISTORY.EVENTCODE WHERE (EVENTHISTORY.EVENTCLASSCODE = 3))",
                                      connection,
                                      transaction)


            '---------------------------------------------------------
            'Add new units: °Ré, 1/Hz (s), 1/kHz (ms), 1/MHz (µs).
            'Existing units renamed:
            '°Ra (from °R), 
            'mmH2O@68°F (from mmH2O@68F)   
            'inH2O@68°F (from inH2O@68F) 
            'ftH2O@68°F (from ftH2O@68F) 
            'mmH2O@4°C (from mmH2O@4C) 
            'inH2O@4°C  (from inH2O@4C) 
            'ftH2O@4°C (from ftH2O@4C) 
            'inH2O@60°F (from inH2O@60F) 
            SystemCodeGenerationSetting("MEASUNIT", False, connection, transaction)
            '°Ré
            strQuery.Length = 0
            ' Row -15 names -10 as its reference unit, with FACTOR 0.8 and CONSTANT 0. Like the
            ' three rows after it, it repeats its CODE as SYSTEMCODE and starts with ISNEWEST 1
            ' and REMOVED 0.
            With strQuery
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-15, -3, 1, ?, ?, -10, 0.8, 0, -15, 0)")
            End With
            ' Both placeholders get the same text, so SIUNIT and UNITNAME match. OleDb binds
            ' parameters by position, so the order SIUNITPARAM then UNITNAMEPARAM must follow the
            ' order of the ? marks; the names play no part in the binding.
            ExecuteConversionSentenceWith2Parameters(strQuery.ToString(), "SIUNITPARAM", "°Ré",
                                                     "UNITNAMEPARAM", "°Ré", connection,
                                                     transaction)
            '1/Hz (s)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' Row -120 names itself as its reference unit with FACTOR 1, which makes it the
                ' base row of the three QUANTITYCODE -1 units added here. It is inserted before
                ' -121 and -122, which point to it.
                .Append(" VALUES(-120, -1, 1, ?, ?, -120, 1, 0, -120, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(strQuery.ToString(), "SIUNITPARAM", "1/Hz (s)",
                                                     "UNITNAMEPARAM", "1/Hz (s)", connection,
                                                     transaction)
            '1/kHz (ms)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' Row -121 points to -120 with FACTOR 0.001, one thousandth of the base row's
                ' factor of 1.
                .Append(" VALUES(-121, -1, 1, ?, ?, -120, 0.001, 0, -121, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(strQuery.ToString(), "SIUNITPARAM",
                                                     "1/kHz (ms)",
                                                     "UNITNAMEPARAM", "1/kHz (ms)", connection,
                                                     transaction)
            '1/MHz (µs)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' Row -122 also points to -120, with FACTOR 0.000001, which is one thousandth of
                ' -121's factor. The double space before the number has no effect on the SQL.
                .Append(" VALUES(-122, -1, 1, ?, ?, -120,  0.000001, 0, -122, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(strQuery.ToString(), "SIUNITPARAM",
                                                     "1/MHz (µs)",
                                                     "UNITNAMEPARAM", "1/MHz (µs)", connection,
                                                     transaction)
            ' Closes the bracket opened before row -15. The MEASUNIT, SENSORTYPE, CALMODEL and
            ' MODULEMODEL inserts that supply their own CODE each sit between a False call and a
            ' True call for their table. Keep that pairing when adding rows with explicit codes.
            SystemCodeGenerationSetting("MEASUNIT", True, connection, transaction)

            'Changes in °Ra (from °R), mmH2O@68°F (from mmH2O@68F), inH2O@68°F (from inH2O@68F), 
            'ftH2O@68°F (from ftH2O@68F), mmH2O@4°C (from mmH2O@4C), inH2O@4°C  (from inH2O@4C), 
            'ftH2O@4°C (from ftH2O@4C) and inH2O@60°F (from inH2O@60F)
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = '°Ra', UNITNAME = '°Ra' " &
                                      "WHERE CODE = -14",
                connection, transaction)
            ' Renames are made by fixed CODE. Rows -14, -100 and -101 change both SIUNIT and
            ' UNITNAME, while -96 to -99 and -102 change only SIUNIT. Unlike the parameter-bound
            ' inserts above, these texts are written as literals inside the SQL.
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = 'mmH2O@68°F' " &
                                      "WHERE CODE = -96",
                connection, transaction)
            ' Each rename is a separate statement, so a failure stops the method at that row,
            ' after the earlier renames have already been sent.
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = 'inH2O@68°F' " &
                                      "WHERE CODE = -97",
                connection, transaction)
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = 'ftH2O@68°F' " &
                                      "WHERE CODE = -98",
                connection, transaction)
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = 'mmH2O@4°C' " &
                                      "WHERE CODE = -99",
                connection, transaction)
            ' Setting both columns keeps SIUNIT and UNITNAME equal for -100, and the statement
            ' below does the same for -101.
            ExecuteConversionSentence("UPDATE MEASUNIT " &
                                      "SET SIUNIT = 'inH2O@4°C', UNITNAME = 'inH2O@4°C' " &
                                      "WHERE CODE = -100",
                connection, transaction)
            ExecuteConversionSentence("UPDATE MEASUNIT " &
                                      "SET SIUNIT = 'ftH2O@4°C', UNITNAME = 'ftH2O@4°C' " &
                                      "WHERE CODE = -101",
                connection, transaction)
            ' An UPDATE whose CODE matches no row changes nothing and raises no error, so a
            ' database without code -102 passes this step unchanged.
            ExecuteConversionSentence("UPDATE MEASUNIT SET SIUNIT = 'inH2O@60°F' " &
                                      "WHERE CODE = -102",
                connection, transaction)

            'Add new table: LAYOUTEXPORT
            If Helpers.IsOracle Then
                strQuery.Length = 0
                With strQuery
                    ' The Oracle text has no IDENTITY here, so CODE is a plain NUMBER(10) primary
                    ' key. The sequence and trigger created next fill it on each insert.
                    .Append("CREATE TABLE LAYOUTEXPORT (" &
                            "CODE NUMBER(10), REPORTTYPECODE NUMBER(10), VARIABLE1 varchar2(256), VARIABLE2 varchar2(256), ")
                    ' The Oracle widths are twice the T-SQL ones below; for example, EXPORTPATH is
                    ' varchar2(256) here and nvarchar(128) there. A value longer than the T-SQL
                    ' width therefore fits only on Oracle.
                    .Append("CONSTANT1 varchar2(128), CONSTANT2 varchar2(128), EXPORTTYPE varchar2(64), EXPORTPATH varchar2(256), ")
                    .Append("DATEFORMAT varchar2(64), QUIETEXPORT NUMBER(3), SHOWDIALOG NUMBER(3), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_LAYOUTEXPORT PRIMARY KEY(CODE)) ")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

                ' With MAXVALUE 1.0E28 and NOCYCLE, the sequence raises an error once that bound
                ' is reached instead of wrapping back to MINVALUE.
                strQuery.Length = 0
                With strQuery
                    ' Starts at 1 and steps by 1, matching IDENTITY(1,1) in the T-SQL branch.
                    ' CACHE 20 and NOORDER let the database hand out numbers from a cached block.
                    .Append("CREATE SEQUENCE S_LAYOUTEXPORT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

                strQuery.Length = 0
                With strQuery
                    ' The BEFORE INSERT trigger writes S_LAYOUTEXPORT.nextval into :new.CODE for
                    ' every row, overriding any CODE given in the insert. That is why the default
                    ' rows below list no CODE column. The sequence has to exist before this
                    ' trigger is created, which is the order used here.
                    .Append("CREATE TRIGGER LAYOUTEXPORT BEFORE ")
                    .Append("INSERT ON LAYOUTEXPORT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_LAYOUTEXPORT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ' Oracle needs three separate statements here where T-SQL needs one. A failure
                ' between them leaves the table without its sequence or trigger, and since DDL
                ' commits implicitly on Oracle, a rollback does not undo the statements that
                ' already ran.
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            Else
                strQuery.Length = 0
                With strQuery
                    ' T-SQL generates CODE through IDENTITY(1,1) and declares the primary key
                    ' inline. One statement does what Oracle needs a table, a sequence and a
                    ' trigger for.
                    .Append("CREATE TABLE LAYOUTEXPORT (" &
                            "CODE int IDENTITY(1,1) PRIMARY KEY, REPORTTYPECODE int, VARIABLE1 nvarchar(128), VARIABLE2 nvarchar(128), ")
                    .Append("CONSTANT1 nvarchar(64), CONSTANT2 nvarchar(64), EXPORTTYPE nvarchar(32), EXPORTPATH nvarchar(128), ")
                    .Append("DATEFORMAT nvarchar(32), QUIETEXPORT tinyint, SHOWDIALOG tinyint, REMOVED tinyint)")
                End With
                ' The foreign key added next, from REPORTTYPECODE to REPORTTYPE, is the same for
                ' both branches, so it is issued once after the If.
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            End If

            'Add new fk in LAYOUTEXPORT
            ExecuteConversionSentence("ALTER TABLE LAYOUTEXPORT ADD CONSTRAINT FK_LAYOUTEXPORT_REPORTTYPE FOREIGN KEY(REPORTTYPECODE) REFERENCES REPORTTYPE(CODE)",
                 connection, transaction)

            'Populate with default values
            strQuery.Length = 0
            ' The foreign key is added just before these inserts, so REPORTTYPE rows with codes 1,
            ' 2, 4 and 8 must exist or the inserts fail. The four rows differ only in
            ' REPORTTYPECODE and CONSTANT1. VARIABLE2 and CONSTANT2 are not listed, so they stay
            ' NULL.
            With strQuery
                .Append("INSERT INTO LAYOUTEXPORT ")
                .Append("(REPORTTYPECODE, VARIABLE1, CONSTANT1, EXPORTTYPE, EXPORTPATH, DATEFORMAT, QUIETEXPORT, SHOWDIALOG, REMOVED) ")
                ' A backslash has no special meaning in a VB string or in a SQL literal, so 'C:\'
                ' is stored as written. All four default rows have REMOVED 1, QUIETEXPORT 0 and
                ' SHOWDIALOG 1.
                .Append("VALUES (1, 'Calibration.Position.POSID', 'CERTIFICATE', 'PDF', 'C:\', 'yyyy', 0, 1, 1)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO LAYOUTEXPORT ")
                .Append("(REPORTTYPECODE, VARIABLE1, CONSTANT1, EXPORTTYPE, EXPORTPATH, DATEFORMAT, QUIETEXPORT, SHOWDIALOG, REMOVED) ")
                .Append("VALUES (2, 'Calibration.Position.POSID', 'LABEL', 'PDF', 'C:\', 'yyyy', 0, 1, 1)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO LAYOUTEXPORT ")
                .Append("(REPORTTYPECODE, VARIABLE1, CONSTANT1, EXPORTTYPE, EXPORTPATH, DATEFORMAT, QUIETEXPORT, SHOWDIALOG, REMOVED) ")
                .Append("VALUES (4, 'Calibration.Position.POSID', 'REPORT', 'PDF', 'C:\', 'yyyy', 0, 1, 1)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO LAYOUTEXPORT ")
                .Append("(REPORTTYPECODE, VARIABLE1, CONSTANT1, EXPORTTYPE, EXPORTPATH, DATEFORMAT, QUIETEXPORT, SHOWDIALOG, REMOVED) ")
                ' This is the last default row. The report type codes used, 1, 2, 4 and 8, are all
                ' distinct, so each default row is tied to a different report type.
                .Append("VALUES (8, 'Calibration.Position.POSID', 'HISTORYTREND', 'PDF', 'C:\', 'yyyy', 0, 1, 1)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

            '------------------------------------------------
            'Add new sensor types
            SystemCodeGenerationSetting("SENSORTYPE", False, connection, transaction)
            ' Every SENSORTYPE insert uses the same column list and differs only in CODE,
            ' SENSORFAMILYCODE and VALUE; each one sets REMOVED to 0.
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' Family -1 codes run from -90 to -116 and then jump to -124 to -135, because -117
                ' to -123 go to the family -2 rows further down. Picking a new code means checking
                ' both families, since the numbering interleaves them.
                .Append("VALUES (-90, -1, 'Pt1P (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-91, -1, 'Pt10P (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-92, -1, '50P (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-93, -1, '100P (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-94, -1, 'PT500P (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-95, -1, 'PT1PRP21 (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-96, -1, 'PT46PRP21 (391)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' The Ni rows are -97 to -103. Code -101, 'Ni100 (618)', is the same code that the
                ' Ni100 (618) range rows of model -90 carry as their eleventh value, and this
                ' insert runs before them in the method.
                .Append("VALUES (-97, -1, 'Ni1H (617)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-98, -1, 'Ni100H (617)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-99, -1, 'Ni1 (618)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-100, -1, 'Ni50 (618)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-101, -1, 'Ni100 (618)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-102, -1, 'Ni120 (618)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-103, -1, 'Ni1000 (618)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' The Cu rows -104 to -116 reuse names across the (426) and (428) groups: 'Cu1M
                ' (426)' is -108 and 'Cu1M (428)' is -113. VALUE alone therefore does not single
                ' out a row; CODE does.
                .Append("VALUES (-104, -1, 'Cu10 (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-105, -1, 'Cu50 (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-106, -1, 'Cu53 (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-107, -1, 'Cu100 (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-108, -1, 'Cu1M (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-109, -1, 'Cu10M (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-110, -1, 'Cu50M (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-111, -1, 'Cu53M (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-112, -1, 'Cu100M (426)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' First of the (428) Cu rows, which run from -113 to -116; -115 and -116 drop the
                ' Cu prefix and are written '50M (428)' and '100M (428)'.
                .Append("VALUES (-113, -1, 'Cu1M (428)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-114, -1, 'Cu10M (428)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-115, -1, '50M (428)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-116, -1, '100M (428)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' Codes -117 to -123 are taken by family -2, so the Pt (3916) rows start at -124.
                ' 'Pt1 (3916)' here and 'Pt1 (3924)' at -130 share a prefix and differ only in the
                ' bracketed part.
                .Append("VALUES (-124, -1, 'Pt1 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-125, -1, 'Pt50 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-126, -1, 'Pt200 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-127, -1, 'Pt400 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-128, -1, 'Pt500 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-129, -1, 'Pt1000 (3916)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' The (3924) rows -130 to -135 list Pt1, Pt50, Pt100, Pt200, Pt400 and Pt500,
                ' while the (3916) rows list Pt1000 and no Pt100.
                .Append("VALUES (-130, -1, 'Pt1 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-131, -1, 'Pt50 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-132, -1, 'Pt100 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-133, -1, 'Pt200 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-134, -1, 'Pt400 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-135, -1, 'Pt500 (3924)', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            'Sensor types of family -2
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' Family -2 starts here, with codes -117 to -123, the block skipped in the family
                ' -1 numbering. These rows are still inside the same SENSORTYPE bracket.
                .Append("VALUES (-117, -2, 'K+/Au0.07Fe', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-118, -2, 'Au/Pt', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-119, -2, 'Ir40Rh/Ir', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-120, -2, 'Ni18Mo/Ni0.8Co', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-121, -2, 'Pt40Rh/Pt20Rh', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                .Append("VALUES (-122, -2, 'Pt5Mo/Pt0.1Mo', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            strQuery.Length = 0
            With strQuery
                .Append("INSERT INTO SENSORTYPE ")
                .Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
                ' Last of 46 sensor-type inserts: 27 from -90 to -116, 12 from -124 to -135, and
                ' these 7.
                .Append("VALUES (-123, -2, 'Platinel II', '', 0)")
            End With
            ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
            ' Closes the SENSORTYPE bracket only after the family -2 rows, so every explicit
            ' sensor code falls inside it.
            SystemCodeGenerationSetting("SENSORTYPE", True, connection, transaction)

            ' An exception anywhere in the MC4 block, which covers CALMODEL, MODULEMODEL,
            ' CALMODMODEL and all StdRangeAdd rows, is caught here and rethrown, so the step does
            ' not report progress and the caller decides whether to roll back.
            Try
                '------------------------------------
                'Add new values into tables MODULEMODEL, CALMODEL and CALMODMODEL. New record in CALMODEL:
                'CODE = -90, CALRID = -1, MODEL = MC4, DESCRIPTION = Multifunction Calibrator, MANUFCODE = 1, 
                'ISWEIGHTSET = 0. 
                'New records into MODULEMODEL in table MODULEMODEL: (-900, EL-MEASURE, MC4 Electrical Module,
                'EL-MEASURE, TYPECODE=256, 0, 1, 0), (-901, T/GENERATE, MC4 Temperature Module, T/GENERATE, 
                'TYPECODE=256, 0, 1, 0), (-902, NPM200mC, MC4 Pressure Module, NPM200mC, TYPECODE=256, 0, 1, 0),
                ' (-903, NPM2C, MC4 Pressure Module, NPM2C, TYPECODE=256, 0, 1, 0), (-904, NPM20C, 
                'MC4 Pressure Module, NPM20C, TYPECODE=256, 0, 1, 0), (-905, NPM160, 
                'MC4 Pressure Module, NPM160, TYPECODE=256, 0, 1, 0)

                SystemCodeGenerationSetting("CALMODEL", False, connection, transaction)
                strQuery.Length = 0
                With strQuery
                    ' The CALMODEL row is inserted first in this block because every CALMODMODEL
                    ' pair and every StdRangeAdd row below names model -90.
                    .Append("INSERT INTO CALMODEL(CODE,CALRID,MODEL, DESCRIPTION, MANUFCODE, " &
                            "ISWEIGHTSET, REMOVED)")
                    .Append("  VALUES(-90,-1,'MC4','Multifunction Calibrator',1,0,0)")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                ' -90 is the only explicit CALMODEL code, so its bracket closes right after the
                ' single insert.
                SystemCodeGenerationSetting("CALMODEL", True, connection, transaction)

                SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
                'EL-MEASURE
                Dim strQry As String
                ' EXTERNAL is a reserved word in T-SQL, so the other branch wraps it in brackets,
                ' while the Oracle text uses it bare. The shared prefix ends with ' VALUES(', so
                ' each module row only appends its values and a closing parenthesis.
                If Helpers.IsOracle Then
                    strQry = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE," & _
                             "EXTERNAL,MANUFCODE,REMOVED) " & _
                             " VALUES("
                Else
                    strQry = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE," & _
                             "[EXTERNAL],MANUFCODE,REMOVED) " & _
                             " VALUES("
                End If
                ' Worked example: prefix plus values plus ')' gives INSERT INTO MODULEMODEL(...)
                ' VALUES(-900,'EL-MEASURE','MC4 Electrical Module','EL-MEASURE',256,0,1,0).
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    ' In all six MODULEMODEL rows, MODEL and COMMNAME hold the same text and the
                    ' last four values are 256, 0, 1 and 0. Only CODE, MODEL, DESCRIPTION and
                    ' COMMNAME change from row to row.
                    .Append("-900,'EL-MEASURE','MC4 Electrical Module','EL-MEASURE',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                'T/GENERATE
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    .Append("-901,'T/GENERATE','MC4 Temperature Module','T/GENERATE',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                'NPM200mC
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    ' Rows -902 to -905 share one DESCRIPTION and differ only in CODE, MODEL and
                    ' COMMNAME.
                    .Append("-902,'NPM200mC','MC4 Pressure Module','NPM200mC',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                'NPM2C
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    .Append("-903,'NPM2C','MC4 Pressure Module','NPM2C',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                'NPM20C
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    .Append("-904,'NPM20C','MC4 Pressure Module','NPM20C',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)
                'NPM160
                strQuery.Length = 0
                With strQuery
                    .Append(strQry)
                    .Append("-905,'NPM160','MC4 Pressure Module','NPM160',256,0,1,0")
                    .Append(")")
                End With
                ExecuteConversionSentence(strQuery.ToString(), connection, transaction)

                ' Closed after -905, the last explicit MODULEMODEL code.
                SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

                'New records in CALMODMODEL:(-90,-900), (-90,-901), (-90,-902), (-90,-903), (-90,-904), 
                '(-90,-905), (-90,-920), (-90,-921), (-90,-922), (-90,-923), 
                '(-90,-150), (-90,-151), (-90,-152), (-90,-153), (-90,-154), (-90,-155), (-90,-156), 
                '(-90,-157), (-90,-158), (-90,-159), (-90,-160), (-90,-161), (-90,-162), (-90,-163). 

                Insert_CALMODMODEL("-90,-900", connection, transaction)
                ' Each call passes the pair as one comma-separated text, model first. The first
                ' six pairs name the module rows just inserted, which is why these calls follow
                ' the MODULEMODEL block.
                Insert_CALMODMODEL("-90,-901", connection, transaction)
                Insert_CALMODMODEL("-90,-902", connection, transaction)
                Insert_CALMODMODEL("-90,-903", connection, transaction)
                Insert_CALMODMODEL("-90,-904", connection, transaction)
                Insert_CALMODMODEL("-90,-905", connection, transaction)
                Insert_CALMODMODEL("-90,-920", connection, transaction)
                Insert_CALMODMODEL("-90,-921", connection, transaction)
                Insert_CALMODMODEL("-90,-922", connection, transaction)
                Insert_CALMODMODEL("-90,-923", connection, transaction)
                Insert_CALMODMODEL("-90,-150", connection, transaction)
                Insert_CALMODMODEL("-90,-151", connection, transaction)
                Insert_CALMODMODEL("-90,-152", connection, transaction)
                Insert_CALMODMODEL("-90,-153", connection, transaction)
                Insert_CALMODMODEL("-90,-154", connection, transaction)
                Insert_CALMODMODEL("-90,-155", connection, transaction)
                Insert_CALMODMODEL("-90,-156", connection, transaction)
                Insert_CALMODMODEL("-90,-157", connection, transaction)
                Insert_CALMODMODEL("-90,-158", connection, transaction)
                Insert_CALMODMODEL("-90,-159", connection, transaction)
                Insert_CALMODMODEL("-90,-160", connection, transaction)
                Insert_CALMODMODEL("-90,-161", connection, transaction)
                Insert_CALMODMODEL("-90,-162", connection, transaction)
                ' There are twenty-four pairs in all, each with model -90: -900 to -905, -920 to
                ' -923 and -150 to -163.
                Insert_CALMODMODEL("-90,-163", connection, transaction)

                '-----------------------------------------
                'New DEC data records for MC4 with CALMODEL = -90

                '//////////////////////////////////
                'New objects "MC4 Electrical Module" with MODULEMODELCODE = -900
                StdRangeAdd("-900,-90,?,-1,-1,-1,1,-2,NULL,NULL,NULL," & _
                     "NULL,NULL,-10,50,18,28,0.0015,4,-10,0.000005,6,0.02,2,1,0", "V/-1-1/measured", _
                     Connection, Transaction)
                ' Every StdRangeAdd call passes a list of 26 values plus a slash-separated label.
                ' The first two values are the module code and model -90, and the third is the
                ' only ? placeholder. The sixth and seventh values repeat the range in the label,
                ' here 1 and 60 for 'V/1-60/measured'.
                StdRangeAdd("-900,-90,?,-1,-1,1,60,-2,NULL,NULL,NULL," & _
                    "NULL,NULL,-10,50,18,28,0.0015,4,-10,0.00025,5,0.02,2,1,0", "V/1-60/measured", _
                    Connection, Transaction)

                ' The eighth value follows the unit in the label: -2 on V rows, -3 on mA, -5 on
                ' Hz, -1 on mV, -70 on ohm, -10 on every temperature range and -21 on every
                ' pressure range.
                StdRangeAdd("-900,-90,?,-1,-1,-100,100,-3,NULL,NULL,NULL," & _
                    "NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", "mA/-100-100/measured", _
                    Connection, Transaction)

                ' Hz rows have NULL in places 18, 19, 21 and 22. They repeat -10,50 in places 16
                ' and 17, where the other rows have 18,28. The sourced Hz row of module -901 has
                ' the same shape.
                StdRangeAdd("-900,-90,?,-1,-1,0.0027,50000,-5,NULL,NULL,NULL," & _
                     "NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", _
                     "Hz/0.0027-50000/measured", Connection, Transaction)

                'New objects "MC4 Temperature Module" with MODULEMODELCODE = -901
                'RANGES
                'VOLTAGE
                StdRangeAdd("-901,-90,?,-1,-1,-25,150,-1,NULL,NULL,NULL," & _
                    "NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", _
                    "mV/-25-150/measured", Connection, Transaction)
                ' Measured and sourced rows differ in the fifth value, -1 for measured and -2 for
                ' sourced, and the last part of the label follows the same split in every row.
                ' These two mV rows are otherwise identical.
                StdRangeAdd("-901,-90,?,-1,-2,-25,150,-1,NULL,NULL,NULL,NULL," & _
                    "NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", _
                    "mV/-25-150/sourced", Connection, Transaction)
                ' V/-3-12 exists only as a sourced row. Its pair in places 21 and 22 is 0.0001,4,
                ' against 0.000005,6 and 0.00025,5 on the two V rows of module -900.
                StdRangeAdd("-901,-90,?,-1,-2,-3,12,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10," & _
                     "0.0001,4,0.02,2,1,0", _
                     "V/-3-12/sourced", Connection, Transaction)
                'CURRENT
                StdRangeAdd("-901,-90,?,-1,-2,0,25,-3,NULL,NULL,NULL," & _
                          "NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", _
                          "mA/0-25/sourced", Connection, Transaction)

                '-3 WIRES CONFIGURATION
                StdRangeAdd("-901,-90,?,-1,-1,0,4000,-70,NULL,NULL,NULL," & _
                          "3,NULL,-10,50,18,28,0.0015,4,-10,0.0135,4,0.02,2,1,0", _
                          "ohm/3-wires/0-4000/measured", Connection, Transaction)

                '-4 WIRES CONFIGURATION
                StdRangeAdd("-901,-90,?,-1,-1,0,4000,-70,NULL,NULL,NULL," & _
                         "4,NULL,-10,50,18,28,0.0015,4,-10,0.0035,4,0.02,2,1,0", _
                         "ohm/4-wires/0-4000/measured", Connection, Transaction)

                ' The twelfth value carries the wiring: 3 on 'ohm/3-wires', 4 on 'ohm/4-wires',
                ' and NULL on this sourced row, whose label names no wiring. This row alone ends
                ' 2,0 instead of 1,0. It uses 0.03,2 and 0.04,2 where the measured rows use
                ' 0.0135,4 or 0.0035,4 with 0.02,2.
                StdRangeAdd("-901,-90,?,-1,-2,0,4000,-70,NULL,NULL,NULL,NULL,NULL," & _
                    "-10,50,18,28,0.0015,4,-10,0.03,2,0.04,2,2,0", _
                    "ohm/0-4000/sourced", Connection, Transaction)
                'FREQUENCY
                StdRangeAdd("-901,-90,?,-1,-2,0.0005,10000,-5,NULL,NULL," & _
                          "NULL,NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", _
                          "Hz/0.0005-10000/sourced", Connection, Transaction)
                'THERMO RESISTANCE PT50 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-53,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                          "Pt50 (385)/-200-0/measured", Connection, Transaction)
                ' Temperature rows of module -901 have 4th value -3, 10th value 1 and the sensor
                ' code in the 11th place, here -53 for Pt50 (385). Each of these resistance blocks
                ' is split at 0: the -200-0 rows leave places 23 and 24 NULL, while the 0-850 rows
                ' use 0.025,3.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                          "Pt50 (385)/0-850/measured", Connection, Transaction)
                ' Sourced rows here use 0.1,1 in places 21 and 22, where the measured rows use
                ' 0.06,2. Apart from that and the fifth value, each matches the measured row of
                ' the same range.
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-53,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                          "Pt50 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4," & _
                          "-10,0.1,1,0.025,3,1,0", _
                          "Pt50 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE PT100 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-6,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                          "Pt100 (385)/-200-0/measured", Connection, Transaction)
                ' Pt100 (385) uses -6. From one Pt block to the next only the eleventh value and
                ' the label change; the ranges and other values repeat those of Pt50 (385).
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                          "Pt100 (385)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-6,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                          "Pt100 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015," & _
                     "4,-10,0.1,1,0.025,3,1,0", _
                     "Pt100 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE PT200 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-12,NULL,NULL,-10,50,18,28," & _
                    "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                    "Pt200 (385)/-200-0/measured", Connection, Transaction)
                ' Pt200 (385) rows carry -12 in the eleventh place.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28," & _
                    "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                    "Pt200 (385)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-12,NULL,NULL,-10,50,18,28," & _
                        "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                        "Pt200 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015," & _
                          "4,-10,0.1,1,0.025,3,1,0", _
                          "Pt200 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE PT400 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-56,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                          "Pt400 (385)/-200-0/measured", Connection, Transaction)
                ' Pt400 (385) rows carry -56.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28," & _
                          "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                          "Pt400 (385)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-56,NULL,NULL,-10,50,18,28," & _
                    "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                    "Pt400 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015," & _
                          "4,-10,0.1,1,0.025,3,1,0", _
                          "Pt400 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE PT500 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-13,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                         "Pt500 (385)/-200-0/measured", Connection, Transaction)
                ' Pt500 (385) rows carry -13.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                         "Pt500 (385)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-13,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                         "Pt500 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.1,1,0.025,3,1,0", _
                         "Pt500 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE PT1000 (385)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-14,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                         "Pt1000 (385)/-200-0/measured", Connection, Transaction)
                ' Pt1000 (385) rows carry -14; this is the last of the (385) blocks.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                         "Pt1000 (385)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-14,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                         "Pt1000 (385)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.1,1,0.025,3,1,0", _
                         "Pt1000 (385)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE Pt100 (3926)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-24,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                         "Pt100 (3926)/-200-0/measured", Connection, Transaction)
                ' Pt100 (3926) rows carry -24 and reuse the -200-0 and 0-850 split of the (385)
                ' blocks.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28," & _
                             "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                         "Pt100 (3926)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-24,NULL,NULL,-10,50,18,28," & _
                         "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                         "Pt100 (3926)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015," & _
                                "4,-10,0.1,1,0.025,3,1,0", _
                         "Pt100 (3926)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE Pt100 (391)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-89,NULL,NULL,-10,50,18,28," & _
                                           "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                                       "Pt100 (391)/-200-0/measured", Connection, Transaction)
                ' Pt100 (391) rows carry -89. The (391) codes -90 to -96 inserted above do not
                ' appear in any range row of this method.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28," & _
                                           "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                                       "Pt100 (391)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-89,NULL,NULL,-10,50,18,28," & _
                                       "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                                   "Pt100 (391)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015," & _
                                        "4,-10,0.1,1,0.025,3,1,0", _
                                   "Pt100 (391)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE Pt100 (375)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-88,NULL,NULL,-10,50,18,28," & _
                                    "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                                    "Pt100 (375)/-200-0/measured", Connection, Transaction)
                ' Pt100 (375) rows carry -88.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28," & _
                                    "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                                    "Pt100 (375)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-88,NULL,NULL,-10,50,18,28," & _
                                  "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                                  "Pt100 (375)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015," & _
                                      "4,-10,0.1,1,0.025,3,1,0", _
                                   "Pt100 (375)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE Pt100 (3923)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-70,NULL,NULL,-10,50,18,28," & _
                                      "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                                  "Pt100 (3923)/-200-0/measured", Connection, Transaction)
                ' Pt100 (3923) rows carry -70; this is the last Pt block before the Ni and Cu
                ' rows.
                StdRangeAdd("-901,-90,?,-3,-1,0,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28," & _
                                        "0.0015,4,-10,0.06,2,0.025,3,1,0", _
                                    "Pt100 (3923)/0-850/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-70,NULL,NULL,-10,50,18,28," & _
                                    "0.0015,4,-10,0.1,1,NULL,NULL,1,0", _
                                    "Pt100 (3923)/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015," & _
                                         "4,-10,0.1,1,0.025,3,1,0", _
                                   "Pt100 (3923)/0-850/sourced", Connection, Transaction)

                'THERMO RESISTANCE Ni100 (618)
                StdRangeAdd("-901,-90,?,-3,-1,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28," & _
                                      "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                                   "Ni100 (618)/-60-180/measured", Connection, Transaction)
                ' Ni100 (618) rows carry -101, the code given to 'Ni100 (618)' in the SENSORTYPE
                ' inserts above. The Ni and Cu blocks have one range each, here -60-180, and the
                ' sourced row uses 0.12,2 against 0.06,2 for the measured row.
                StdRangeAdd("-901,-90,?,-3,-2,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28," & _
                                       "0.0015,4,-10,0.12,2,NULL,NULL,1,0", _
                                   "Ni100 (618)/-60-180/sourced", Connection, Transaction)

                'THERMO RESISTANCE Ni120 (672)
                StdRangeAdd("-901,-90,?,-3,-1,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28," & _
                                       "0.0015,4,-10,0.06,2,NULL,NULL,1,0", _
                                   "Ni120 (672)/-80-260/measured", Connection, Transaction)
                ' Ni120 (672) rows carry -11 and span -80 to 260, with the same 0.06,2 and 0.12,2
                ' split as Ni100.
                StdRangeAdd("-901,-90,?,-3,-2,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28," & _
                                       "0.0015,4,-10,0.12,2,NULL,NULL,1,0", _
                                   "Ni120 (672)/-80-260/sourced", Connection, Transaction)

                'THERMO RESISTANCE Cu10 (427)
                StdRangeAdd("-901,-90,?,-3,-1,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28," & _
                                   "0.0015,4,-10,0.2,1,NULL,NULL,1,0", _
                                   "Cu10 (427)/-200-260/measured", Connection, Transaction)
                ' Cu10 (427) rows carry -15 over -200 to 260, with 0.2,1 measured and 0.8,1
                ' sourced.
                StdRangeAdd("-901,-90,?,-3,-2,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28," & _
                                   "0.0015,4,-10,0.8,1,NULL,NULL,1,0", _
                                   "Cu10 (427)/-200-260/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP B
                StdRangeAdd("-901,-90,?,-3,-1,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015," & _
                                   "4,-10,0.004,3,0.02,2,1,1", _
                                   "B/0-200/measured", Connection, Transaction)
                ' The lowest range of a thermocouple type ends 1,1 instead of 1,0 and repeats the
                ' mV pairs 0.004,3 and 0.02,2. This holds for B 0-200, for E, K and N -270--200, J
                ' -210--200, T -270--250 and G 0-70, in both plain and RJ_INT form.
                StdRangeAdd("-901,-90,?,-3,-2,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015," & _
                                   "4,-10,0.004,3,0.02,2,1,1", _
                                   "B/0-200/sourced", Connection, Transaction)
                ' B rows carry -1. Above 200 only the pair in places 21 and 22 is set: 2,1 for
                ' 200-500, 0.8,1 for 500-800 and 0.6,1 for 800-1820.
                StdRangeAdd("-901,-90,?,-3,-1,200,500,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                                   "0.0015,4,-10,2,1,NULL,NULL,1,0", _
                                   "B/200-500/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,200,500,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                              "0.0015,4,-10,2,1,NULL,NULL,1,0", _
                              "B/200-500/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,500,800,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                              "0.0015,4,-10,0.8,1,NULL,NULL,1,0", _
                              "B/500-800/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,500,800,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                            "0.0015,4,-10,0.8,1,NULL,NULL,1,0", _
                            "B/500-800/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,800,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                           "0.0015,4,-10,0.6,1,NULL,NULL,1,0", _
                           "B/800-1820/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28," & _
                           "0.0015,4,-10,0.6,1,NULL,NULL,1,0", _
                           "B/800-1820/sourced", Connection, Transaction)
                'THERMOCOUPLE TYP B CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                            "B/RJ_INT/0-200/measured", Connection, Transaction)
                ' RJ_INT rows copy the plain rows, with -2 in the thirteenth place instead of
                ' NULL. The lowest range keeps its values unchanged.
                StdRangeAdd("-901,-90,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                            "B/RJ_INT/0-200/sourced", Connection, Transaction)
                ' Above the lowest range, an RJ_INT row raises the first value of places 21 and 22
                ' by 0.25, or uses 0.25 where the plain row has NULL. For B this gives 2 + 0.25 =
                ' 2.25 here, then 1.05 and 0.85. Every thermocouple type below follows this rule,
                ' and places 23 and 24 stay as in the plain row.
                StdRangeAdd("-901,-90,?,-3,-1,200,500,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                          "4,-10,2.25,2,NULL,NULL,1,0", _
                          "B/RJ_INT/200-500/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,200,500,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                         "4,-10,2.25,2,NULL,NULL,1,0", _
                         "B/RJ_INT/200-500/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,500,800,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.05,2,NULL,NULL,1,0", _
                           "B/RJ_INT/500-800/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,500,800,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,1.05,2,NULL,NULL,1,0", _
                            "B/RJ_INT/500-800/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,800,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                          "4,-10,0.85,2,NULL,NULL,1,0", _
                          "B/RJ_INT/800-1820/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015," & _
                         "4,-10,0.85,2,NULL,NULL,1,0", _
                         "B/RJ_INT/800-1820/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP R
                StdRangeAdd("-901,-90,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                         "4,-10,1,1,NULL,NULL,1,0", _
                         "R/-50-0/measured", Connection, Transaction)
                ' R rows carry -7 and cover four ranges, -50-0, 0-50, 50-1400 and 1400-1768, each
                ' measured and sourced. The pair in places 21 and 22 is 1,1, 0.7,1, 0.5,1 and
                ' 0.6,1, and places 23 and 24 stay NULL.
                StdRangeAdd("-901,-90,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                         "4,-10,1,1,NULL,NULL,1,0", _
                         "R/-50-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,50,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "R/0-50/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,50,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "R/0-50/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,50,1400,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.5,1,NULL,NULL,1,0", _
                             "R/50-1400/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,50,1400,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.5,1,NULL,NULL,1,0", _
                             "R/50-1400/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.6,1,NULL,NULL,1,0", _
                             "R/1400-1768/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.6,1,NULL,NULL,1,0", _
                             "R/1400-1768/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP R CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,1.25,2,NULL,NULL,1,0", _
                             "R/RJ_INT/-50-0/measured", Connection, Transaction)
                ' R with RJ_INT gives 1 + 0.25 = 1.25, then 0.95, 0.75 and 0.85 for the higher
                ' ranges, each 0.25 above the plain row.
                StdRangeAdd("-901,-90,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,1.25,2,NULL,NULL,1,0", _
                             "R/RJ_INT/-50-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,50,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.95,2,NULL,NULL,1,0", _
                             "R/RJ_INT/0-50/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,50,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.95,2,NULL,NULL,1,0", _
                             "R/RJ_INT/0-50/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,50,1400,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.75,2,NULL,NULL,1,0", _
                             "R/RJ_INT/50-1400/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,50,1400,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.75,2,NULL,NULL,1,0", _
                             "R/RJ_INT/50-1400/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.85,2,NULL,NULL,1,0", _
                             "R/RJ_INT/1400-1768/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.85,2,NULL,NULL,1,0", _
                             "R/RJ_INT/1400-1768/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP S
                StdRangeAdd("-901,-90,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "S/-50-0/measured", Connection, Transaction)
                ' S rows carry -8, and their third range runs to 1500 where R stops at 1400. The
                ' first pair is 1,1, 0.7,1, 0.6,1 and 0.7,1.
                StdRangeAdd("-901,-90,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "S/-50-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,50,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                        "4,-10,0.7,1,NULL,NULL,1,0", _
                        "S/0-50/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,50,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "S/0-50/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,50,1500,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.6,1,NULL,NULL,1,0", _
                             "S/50-1500/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.6,1,NULL,NULL,1,0", _
                             "S/50-1500/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1500,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "S/1500-1768/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "S/1500-1768/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP S CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,1.25,2,NULL,NULL,1,0", _
                             "S/RJ_INT/-50-0/measured", Connection, Transaction)
                ' S with RJ_INT gives 1.25, 0.95, 0.85 and 0.95, each 0.25 above the plain S value
                ' for the same range.
                StdRangeAdd("-901,-90,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,1.25,2,NULL,NULL,1,0", _
                             "S/RJ_INT/-50-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,50,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                        "4,-10,0.95,2,NULL,NULL,1,0", _
                        "S/RJ_INT/0-50/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,50,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.95,2,NULL,NULL,1,0", _
                             "S/RJ_INT/0-50/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,50,1500,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.85,2,NULL,NULL,1,0", _
                             "S/RJ_INT/50-1500/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.85,2,NULL,NULL,1,0", _
                             "S/RJ_INT/50-1500/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1500,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.95,2,NULL,NULL,1,0", _
                             "S/RJ_INT/1500-1768/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.95,2,NULL,NULL,1,0", _
                            "S/RJ_INT/1500-1768/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP E
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "E/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "E/-270--200/sourced", Connection, Transaction)
                ' E rows carry -2. From -200 upward both pairs are set: 0.07,2 with 0.08,2 below
                ' 0, and 0.07,2 with 0.015,3 from 0 to 600. From 600 to 1000 only the second pair,
                ' 0.026,3, is set.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.07,2,0.08,2,1,0", _
                             "E/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.07,2,0.08,2,1,0", _
                             "E/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,600,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                            "4,-10,0.07,2,0.015,3,1,0", _
                            "E/0-600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,600,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                            "4,-10,0.07,2,0.015,3,1,0", _
                            "E/0-600/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,600,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                            "4,-10,NULL,NULL,0.026,3,1,0", _
                           "E/600-1000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015," & _
                                   "4,-10,NULL,NULL,0.026,3,1,0", _
                                   "E/600-1000/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP E CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "E/RJ_INT/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "E/RJ_INT/-270--200/sourced", Connection, Transaction)
                ' E with RJ_INT gives 0.07 + 0.25 = 0.32 for -200-0 and 0-600, and 0.25 for
                ' 600-1000, where the plain row has NULL. The second pair stays as in the plain
                ' rows.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.32,2,0.08,2,1,0", _
                             "E/RJ_INT/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.32,2,0.08,2,1,0", _
                             "E/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,600,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.32,2,0.015,3,1,0", _
                            "E/RJ_INT/0-600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,600,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.32,2,0.015,3,1,0", _
                            "E/RJ_INT/0-600/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,600,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.25,2,0.026,3,1,0", _
                           "E/RJ_INT/600-1000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.25,2,0.026,3,1,0", _
                           "E/RJ_INT/600-1000/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP J
                StdRangeAdd("-901,-90,?,-3,-1,-210,-200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "J/-210--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-210,-200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "J/-210--200/sourced", Connection, Transaction)
                ' J rows carry -3. The -200-0 and 0-1200 rows share 0.08,2 in the first pair and
                ' differ in the second, 0.07,2 against 0.02,2.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.08,2,0.07,2,1,0", _
                             "J/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.08,2,0.07,2,1,0", _
                             "J/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.08,2,0.02,2,1,0", _
                             "J/0-1200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.08,2,0.02,2,1,0", _
                             "J/0-1200/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP J CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-210,-200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "J/RJ_INT/-210--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-210,-200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "J/RJ_INT/-210--200/sourced", Connection, Transaction)
                ' J with RJ_INT gives 0.08 + 0.25 = 0.33 in both upper ranges.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                               "4,-10,0.33,2,0.07,2,1,0", _
                               "J/RJ_INT/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                              "4,-10,0.33,2,0.07,2,1,0", _
                              "J/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                              "4,-10,0.33,2,0.02,2,1,0", _
                              "J/RJ_INT/0-1200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015," & _
                              "4,-10,0.33,2,0.02,2,1,0", _
                              "J/RJ_INT/0-1200/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP K
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "K/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "K/-270--200/sourced", Connection, Transaction)
                ' K rows carry -4. They have 0.1,1 in both pairs for -200-0, 0.1,1 with 0.02,2 for
                ' 0-1000, and only 0.03,2 from 1000 to 1372.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.1,1,0.1,1,1,0", _
                             "K/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.1,1,0.1,1,1,0", _
                             "K/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                                "4,-10,0.1,1,0.02,2,1,0", _
                                "K/0-1000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                                "4,-10,0.1,1,0.02,2,1,0", _
                                "K/0-1000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.03,2,1,0", _
                             "K/1000-1372/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.03,2,1,0", _
                             "K/1000-1372/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE K CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "K/RJ_INT/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "K/RJ_INT/-270--200/sourced", Connection, Transaction)
                ' K with RJ_INT gives 0.35 for -200-0 and 0-1000, and 0.25 for 1000-1372, where
                ' the plain row has NULL.
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.35,2,0.1,1,1,0", _
                             "K/RJ_INT/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.35,2,0.1,1,1,0", _
                             "K/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.35,2,0.02,2,1,0", _
                             "K/RJ_INT/0-1000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.35,2,0.02,2,1,0", _
                            "K/RJ_INT/0-1000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.25,2,0.03,2,1,0", _
                             "K/RJ_INT/1000-1372/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.25,2,0.03,2,1,0", _
                             "K/RJ_INT/1000-1372/sourced", Connection, Transaction)

                'THERMOCOUPLE TYP N
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "N/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "N/-270--200/sourced", Connection, Transaction)
                ' N rows carry -5 over five ranges. The -200--100 and 750-1300 ranges leave the
                ' first pair NULL and set only 0.02,2 and 0.03,2.
                StdRangeAdd("-901,-90,?,-3,-1,-200,-100,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.02,2,1,0", _
                            "N/-200--100/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.02,2,1,0", _
                             "N/-200--100/sourced", Connection, Transaction)
                ' The N -100-0 and 0-750 rows share 0.15,2 and differ in the second pair, 0.05,2
                ' against 0.01,2.
                StdRangeAdd("-901,-90,?,-3,-1,-100,0,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.15,2,0.05,2,1,0", _
                             "N/-100-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.15,2,0.05,2,1,0", _
                             "N/-100-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,750,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.15,2,0.01,2,1,0", _
                             "N/0-750/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,750,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.15,2,0.01,2,1,0", _
                             "N/0-750/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,750,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.03,2,1,0", _
                             "N/750-1300/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,NULL,NULL,0.03,2,1,0", _
                             "N/750-1300/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE N CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "N/RJ_INT/-270--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "N/RJ_INT/-270--200/sourced", Connection, Transaction)
                ' N with RJ_INT gives 0.25 where the plain row has NULL, and 0.15 + 0.25 = 0.4 for
                ' -100-0 and 0-750, written as 0.4,1.
                StdRangeAdd("-901,-90,?,-3,-1,-200,-100,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.25,2,0.02,2,1,0", _
                           "N/RJ_INT/-200--100/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.25,2,0.02,2,1,0", _
                             "N/RJ_INT/-200--100/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,-100,0,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                               "4,-10,0.4,1,0.05,2,1,0", _
                               "N/RJ_INT/-100-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                               "4,-10,0.4,1,0.05,2,1,0", _
                               "N/RJ_INT/-100-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,750,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.4,1,0.01,2,1,0", _
                             "N/RJ_INT/0-750/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,750,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.4,1,0.01,2,1,0", _
                             "N/RJ_INT/0-750/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,750,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.25,2,0.03,2,1,0", _
                             "N/RJ_INT/750-1300/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015," & _
                             "4,-10,0.25,2,0.03,2,1,0", _
                             "N/RJ_INT/750-1300/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE T
                StdRangeAdd("-901,-90,?,-3,-1,-270,-250,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                           "T/-270--250/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-250,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                           "T/-270--250/sourced", Connection, Transaction)
                ' T rows carry -9. The -250--200 range sets only the first pair, 0.7,1; -200-0 has
                ' 0.1,1 in both pairs, and 0-400 has 0.1,1 with 0.01,2.
                StdRangeAdd("-901,-90,?,-3,-1,-250,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.7,1,NULL,NULL,1,0", _
                           "T/-250--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.7,1,NULL,NULL,1,0", _
                           "T/-250--200/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.1,1,0.1,1,1,0", _
                           "T/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.1,1,0.1,1,1,0", _
                           "T/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.1,1,0.01,2,1,0", _
                           "T/0-400/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.1,1,0.01,2,1,0", _
                           "T/0-400/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE T CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-270,-250,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                           "T/RJ_INT/-270--250/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-270,-250,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                            "4,-10,0.004,3,0.02,2,1,1", _
                           "T/RJ_INT/-270--250/sourced", Connection, Transaction)
                ' T with RJ_INT gives 0.95, then 0.35 for -200-0 and for 0-400.
                StdRangeAdd("-901,-90,?,-3,-1,-250,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.95,2,NULL,NULL,1,0", _
                           "T/RJ_INT/-250--200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.95,2,NULL,NULL,1,0", _
                           "T/RJ_INT/-250--200/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.35,2,0.1,1,1,0", _
                           "T/RJ_INT/-200-0/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.35,2,0.1,1,1,0", _
                           "T/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.35,2,0.01,2,1,0", _
                           "T/RJ_INT/0-400/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.35,2,0.01,2,1,0", _
                           "T/RJ_INT/0-400/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE U
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.15,2,0.1,1,1,0", _
                           "U/-200-0/measured", Connection, Transaction)
                ' U rows carry -19 over two ranges that share 0.15,2, with 0.1,1 below 0 and
                ' 0.01,2 above.
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.15,2,0.1,1,1,0", _
                           "U/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.15,2,0.01,2,1,0", _
                           "U/0-600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.15,2,0.01,2,1,0", _
                           "U/0-600/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE U CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,0.1,1,1,0", _
                           "U/RJ_INT/-200-0/measured", Connection, Transaction)
                ' U with RJ_INT gives 0.15 + 0.25 = 0.4 in both ranges.
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,0.1,1,1,0", _
                           "U/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,0.01,2,1,0", _
                           "U/RJ_INT/0-600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,0.01,2,1,0", _
                           "U/RJ_INT/0-600/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE L
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.13,2,0.07,2,1,0", _
                           "L/-200-0/measured", Connection, Transaction)
                ' L rows carry -18, with 0.13,2 in both ranges and 0.07,2 or 0.02,2 in the second
                ' pair.
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.13,2,0.07,2,1,0", _
                           "L/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.13,2,0.02,2,1,0", _
                           "L/0-900/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.13,2,0.02,2,1,0", _
                           "L/0-900/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE L CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,-200,0,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.38,2,0.07,2,1,0", _
                           "L/RJ_INT/-200-0/measured", Connection, Transaction)
                ' L with RJ_INT gives 0.13 + 0.25 = 0.38.
                StdRangeAdd("-901,-90,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.38,2,0.07,2,1,0", _
                           "L/RJ_INT/-200-0/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,0,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.38,2,0.02,2,1,0", _
                           "L/RJ_INT/0-900/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.38,2,0.02,2,1,0", _
                           "L/RJ_INT/0-900/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE C
                StdRangeAdd("-901,-90,?,-3,-1,0,900,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,NULL,NULL,1,0", _
                           "C/0-900/measured", Connection, Transaction)
                ' C rows carry -17 over 0-900, 900-2000 and 2000-2315. The middle range sets only
                ' 0.045,3, and the outer ranges set only 0.4,1 and 1.2,1.
                StdRangeAdd("-901,-90,?,-3,-2,0,900,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,0.4,1,NULL,NULL,1,0", _
                           "C/0-900/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,900,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,NULL,NULL,0.045,3,1,0", _
                           "C/900-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,900,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,NULL,NULL,0.045,3,1,0", _
                           "C/900-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,1.2,1,NULL,NULL,1,0", _
                           "C/2000-2315/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015," & _
                           "4,-10,1.2,1,NULL,NULL,1,0", _
                           "C/2000-2315/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE C CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,0,900,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.65,2,NULL,NULL,1,0", _
                           "C/RJ_INT/0-900/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,900,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.65,2,NULL,NULL,1,0", _
                           "C/RJ_INT/0-900/sourced", Connection, Transaction)
                ' C with RJ_INT gives 0.65 and 1.45 in the outer ranges, and 0.25 in the middle
                ' one, where 0.045,3 stays in the second pair.
                StdRangeAdd("-901,-90,?,-3,-1,900,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.25,2,0.045,3,1,0", _
                           "C/RJ_INT/900-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,900,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.25,2,0.045,3,1,0", _
                           "C/RJ_INT/900-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.45,2,NULL,NULL,1,0", _
                           "C/RJ_INT/2000-2315/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.45,2,NULL,NULL,1,0", _
                           "C/RJ_INT/2000-2315/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE G
                StdRangeAdd("-901,-90,?,-3,-1,0,70,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "G/0-70/measured", Connection, Transaction)
                ' G rows carry -87 over five ranges. The lowest, 0-70, has the 1,1 ending; the
                ' others set only the first pair, with 1,1, 0.5,1, 0.7,1 and 1,1.
                StdRangeAdd("-901,-90,?,-3,-2,0,70,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.004,3,0.02,2,1,1", _
                             "G/0-70/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,70,200,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "G/70-200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,70,200,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "G/70-200/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,200,1600,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.5,1,NULL,NULL,1,0", _
                             "G/200-1600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,200,1600,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.5,1,NULL,NULL,1,0", _
                             "G/200-1600/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1600,2000,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "G/1600-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1600,2000,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,0.7,1,NULL,NULL,1,0", _
                             "G/1600-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "G/2000-2315/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015," & _
                             "4,-10,1,1,NULL,NULL,1,0", _
                             "G/2000-2315/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE G CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,0,70,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.004,3,0.02,2,1,1", _
                           "G/RJ_INT/0-70/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,70,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.004,3,0.02,2,1,1", _
                           "G/RJ_INT/0-70/sourced", Connection, Transaction)
                ' G with RJ_INT gives 1.25, 0.75, 0.95 and 1.25 above the lowest range.
                StdRangeAdd("-901,-90,?,-3,-1,70,200,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.25,2,NULL,NULL,1,0", _
                           "G/RJ_INT/70-200/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,70,200,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.25,2,NULL,NULL,1,0", _
                           "G/RJ_INT/70-200/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,200,1600,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.75,2,NULL,NULL,1,0", _
                           "G/RJ_INT/200-1600/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,200,1600,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.75,2,NULL,NULL,1,0", _
                           "G/RJ_INT/200-1600/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1600,2000,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.95,2,NULL,NULL,1,0", _
                           "G/RJ_INT/1600-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1600,2000,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,0.95,2,NULL,NULL,1,0", _
                           "G/RJ_INT/1600-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.25,2,NULL,NULL,1,0", _
                           "G/RJ_INT/2000-2315/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015," & _
                           "4,-10,1.25,2,NULL,NULL,1,0", _
                           "G/RJ_INT/2000-2315/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE D
                StdRangeAdd("-901,-90,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,0.4,1,NULL,NULL,1,0", _
                                     "D/0-1000/measured", Connection, Transaction)
                ' D rows carry -50 over 0-1000, 1000-2000 and 2000-2315. They have 0.4,1, then
                ' only 0.04,2 in the second pair, then 1.2,1.
                StdRangeAdd("-901,-90,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,0.4,1,NULL,NULL,1,0", _
                                     "D/0-1000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,NULL,NULL,0.04,2,1,0", _
                                     "D/1000-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,NULL,NULL,0.04,2,1,0", _
                                     "D/1000-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,1.2,1,NULL,NULL,1,0", _
                                     "D/2000-2315/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015," & _
                                     "4,-10,1.2,1,NULL,NULL,1,0", _
                                     "D/2000-2315/sourced", Connection, Transaction)

                'THERMOCOUPLE TYPE D CON EMI
                StdRangeAdd("-901,-90,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,0.65,2,NULL,NULL,1,0", _
                                     "D/RJ_INT/0-1000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,0.65,2,NULL,NULL,1,0", _
                                     "D/RJ_INT/0-1000/sourced", Connection, Transaction)
                ' D with RJ_INT gives 0.65, then 0.25 next to the kept 0.04,2, then 1.45.
                StdRangeAdd("-901,-90,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,0.25,2,0.04,2,1,0", _
                                     "D/RJ_INT/1000-2000/measured", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,0.25,2,0.04,2,1,0", _
                                     "D/RJ_INT/1000-2000/sourced", Connection, Transaction)
                StdRangeAdd("-901,-90,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,1.45,2,NULL,NULL,1,0", _
                                     "D/RJ_INT/2000-2315/measured", Connection, Transaction)
                ' This is the last temperature row. The pressure rows that follow give modules
                ' -902 to -905 two rows each, gauge and abs. They have 4th value -2, 9th value 1
                ' for gauge and 4 for abs, 15,35 where temperature rows have 18,28, and 0.001,3 in
                ' places 18 and 19.
                StdRangeAdd("-901,-90,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015," & _
                                     "4,-10,1.45,2,NULL,NULL,1,0", _
                                     "D/RJ_INT/2000-2315/sourced", Connection, Transaction)

                '//////////////////////////////////////////////
                'New objects "MC4 Pressure Module" with MODULEMODELCODE = -902
                '-GAUGE sensor:
                StdRangeAdd("-902,-90,?,-2,-1,-20,20,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.007,3,0.05," & _
                                           "2,1,0", _
                                      "gauge/-20-20/measured", Connection, Transaction)
                '-ABSOLUTE sensor:
                StdRangeAdd("-902,-90,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.107,3,0.05," & _
                                      "2,1,0", _
                                 "abs/80-120/measured", Connection, Transaction)

                'New objects "MC4 Pressure Module" with MODULEMODELCODE = -903
                '-GAUGE sensor:
                StdRangeAdd("-903,-90,?,-2,-1,-100,200,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.03,2,0.035,3,1,0", _
                             "gauge/-100-200/measured", Connection, Transaction)
                '-ABSOLUTE sensor:
                StdRangeAdd("-903,-90,?,-2,-1,0,300,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.13,2,0.035,3,1,0", _
                                   "abs/0-300/measured", Connection, Transaction)

                'New objects "MC4 Pressure Module" with MODULEMODELCODE = -904
                '-GAUGE sensor:
                StdRangeAdd("-904,-90,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.3,1,0.035,3,1,0", _
                                   "gauge/-100-2000/measured", Connection, Transaction)
                '-ABSOLUTE sensor:
                StdRangeAdd("-904,-90,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.4,1,0.035,3,1,0", _
                                   "abs/0-2100/measured", Connection, Transaction)

                'New objects "MC4 Pressure Module" with MODULEMODELCODE = -905
                '-GAUGE sensor:
                StdRangeAdd("-905,-90,?,-2,-1,0,16000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,2.4,1,0.035,3,1,0", _
                                   "gauge/0-16000/measured", Connection, Transaction)
                '-ABSOLUTE sensor:
                StdRangeAdd("-905,-90,?,-2,-1,100,16100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,2.5,1,0.035,3,1,0", _
                                     "abs/100-16100/measured", Connection, Transaction)
            Catch ex As Exception
                ' A bare Throw passes on the original exception object and its stack trace; Throw
                ' ex would restart the trace at this point.
                Throw
            End Try

            ' Reached only when no exception has left the body above. 18 is the progress value
            ' this step hands to _updateProgressBar.
            _updateProgressBar.Invoke(18)
        Catch ex0 As Exception
            ' Rethrows unchanged, so the caller sees the same exception it would see without this
            ' handler and decides what happens to the transaction.
            Throw
        End Try

    End Sub


End Class
