' Upgrades the database schema and seed data to version 1.20 as one partial piece of the
' conversion class, running every statement on the caller's connection and transaction. Each
' statement is built in a reused StringBuilder or passed as a literal to
' ExecuteConversionSentence, and the order matters: columns before the foreign keys that use them,
' new tables before rows or constraints that point at them, and old constraints before the tables
' they belong to are dropped. Oracle and the other engine get separate DDL wherever type names,
' key generation or constraint names differ, while shared steps run once for both.
Imports System.Text
Imports GallaVik
Imports System.Security.Cryptography
Imports ValleRo
Imports System.Data.OleDb
Imports ValtaRa.DeviceClassDef
Imports AldeNex

Partial Public Class DbhDBConversion
	Inherits DbhBase

	''' <summary>
	''' Runs the whole 1.20 step in a fixed order: report exclusions, then per-engine column and
	''' table DDL, then removal of the old recommended-calibrator and module tables, then seed rows,
	''' the audit trail report and sensor types, and finally a progress update. It opens no
	''' transaction of its own, so committing or rolling back everything it does is left to the
	''' caller.
	''' </summary>
	Private Sub ConvertToVersion_1_20(
		ByVal connection As OleDbConnection,
		ByVal transaction As OleDbTransaction)

		' One builder is reused for most statements; literals passed straight to
		' ExecuteConversionSentence bypass it, so clearing it matters only for the builder-based
		' statements.
		Dim sql As New StringBuilder

		Try
			' Setting Length to 0 empties the shared builder before each statement, so each one
			' starts from an empty builder.
			sql.Length = 0
			' Removes these two field names from REPORTEXCLUDE for every table, because the
			' condition has no TABLENAME filter; the rows for the new unit-code column are
			' inserted further down.
			sql.Append("DELETE FROM REPORTEXCLUDE WHERE ")
			sql.Append("FIELDNAME = 'SCALEACCURACYCLASSCODE' OR FIELDNAME = 'TRANSFCODE'")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			' Oracle gets varchar2, NUMBER and CLOB types plus a sequence and trigger for keys;
			' the other branch uses nvarchar, int, tinyint and ntext with an IDENTITY column. Both
			' branches add the same columns in the same order, so a column added on one side needs
			' its counterpart on the other.
			If (ValleRo.Helpers.IsOracle) Then

				sql.Length = 0
				' The Oracle text columns are sized differently from the other branch (100 against
				' 50 here, 4000 against 2000 and 128 against 64 further down), so change both
				' lengths together when resizing.
				sql.Append("ALTER TABLE DEVICE ADD SENSORSERIALNUMBER varchar2(100)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE DEVICEHISTORY ADD SENSORSERIALNUMBER varchar2(100)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITY ADD FREQUENCYDUTYCYCLE NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITYHISTORY ADD FREQUENCYDUTYCYCLE NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITY ADD SWITCHINVERTOPENCLOSE NUMBER(3)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITYHISTORY ADD SWITCHINVERTOPENCLOSE NUMBER(3)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE ADD SWFINALRAMPDELAY NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SWFINALRAMPDELAY NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE ADD SWFINALRAMPDELAYUNITCODE NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SWFINALRAMPDELAYUNITCODE NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				' The foreign keys are added only after SWFINALRAMPDELAYUNITCODE exists on both
				' tables; reversing the order would make these statements reference a missing
				' column.
				ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWFINALRAMPDE FOREIGN KEY(SWFINALRAMPDELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCHIST_SWFINALRAMPDE FOREIGN KEY(SWFINALRAMPDELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLE ADD INPUTRESOLUTION NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLE ADD OUTPUTRESOLUTION NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLEHISTORY ADD INPUTRESOLUTION NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLEHISTORY ADD OUTPUTRESOLUTION NUMBER(10)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE DOWNLOAD ADD LOCATIONINCAL CLOB")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				' Oracle has no IDENTITY here, so CODE is a plain NUMBER primary key, and the
				' sequence and trigger that follow supply its values.
				sql.Append("CREATE TABLE RECOMMENDEDCALIBRATORS (CODE NUMBER(10), PROCEDURECODE NUMBER(10), CALIBRATORCODE NUMBER(10), CALIBRATORMODELCODE NUMBER(10), ")
				sql.Append("CONSTRAINT PK_RECOMMENDEDCALIBRATORS PRIMARY KEY(CODE)) ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("CREATE SEQUENCE S_RECOMMENDEDCALIBRATORS INCREMENT BY 1 START WITH 1 ")
				' NOCYCLE makes nextval fail after MAXVALUE instead of wrapping, and CACHE 20
				' preallocates values, so CODE numbers can have gaps but are not reused.
				sql.Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
				sql.Append("CACHE 20 NOORDER ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("CREATE TRIGGER RECOMMENDEDCALIBRATORS BEFORE ")
				sql.Append("INSERT ON RECOMMENDEDCALIBRATORS ")
				sql.Append("FOR EACH ROW BEGIN ")
				' The trigger fires for each inserted row and overwrites :new.CODE with the next
				' sequence value, so any CODE given in an INSERT is replaced, for example the
				' first row gets 1 and the second 2.
				sql.Append("select S_RECOMMENDEDCALIBRATORS.nextval into :new.CODE from dual; ")
				sql.Append("END; ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD RECOMMENDEDCALIBRATORS varchar2(4000)", connection, transaction)

				sql.Length = 0
				' LOOPSUPPLY gets no sequence or trigger; its codes are written explicitly by the
				' INSERTs after the shared steps.
				sql.Append("CREATE TABLE LOOPSUPPLY (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
				sql.Append("CONSTRAINT PK_LOOPSUPPLY PRIMARY KEY(CODE))")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE  ")
				' Oracle syntax allows two ADD clauses in one ALTER, so the column and its foreign
				' key to the LOOPSUPPLY table created just above are added in a single statement.
				sql.Append("ADD LOOPSUPPLYCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_LOOPSUPPLY FOREIGN KEY(LOOPSUPPLYCODE) REFERENCES LOOPSUPPLY(CODE) ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY  ")
				sql.Append("ADD LOOPSUPPLYCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_LOOPSUPPLY FOREIGN KEY(LOOPSUPPLYCODE) REFERENCES LOOPSUPPLY(CODE) ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

			Else

				sql.Length = 0
				sql.Append("ALTER TABLE DEVICE ADD SENSORSERIALNUMBER nvarchar(50)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE DEVICEHISTORY ADD SENSORSERIALNUMBER nvarchar(50)")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITY ADD FREQUENCYDUTYCYCLE int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITYHISTORY ADD FREQUENCYDUTYCYCLE int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITY ADD SWITCHINVERTOPENCLOSE tinyint")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE ENTITYHISTORY ADD SWITCHINVERTOPENCLOSE tinyint")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE ADD SWFINALRAMPDELAY int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SWFINALRAMPDELAY int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE ADD SWFINALRAMPDELAYUNITCODE int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY ADD SWFINALRAMPDELAYUNITCODE int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				' NOT FOR REPLICATION keeps the key from being checked for changes made by
				' replication agents; the Oracle branch creates the same constraints without that
				' clause.
				ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWFINALRAMPDE FOREIGN KEY(SWFINALRAMPDELAYUNITCODE) REFERENCES MEASUNIT(CODE) NOT FOR REPLICATION", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCHIST_SWFINALRAMPDE FOREIGN KEY(SWFINALRAMPDELAYUNITCODE) REFERENCES MEASUNIT(CODE) NOT FOR REPLICATION", connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLE ADD INPUTRESOLUTION int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLE ADD OUTPUTRESOLUTION int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLEHISTORY ADD INPUTRESOLUTION int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE TRANSFERTABLEHISTORY ADD OUTPUTRESOLUTION int")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE DOWNLOAD ADD LOCATIONINCAL ntext")
				ExecuteConversionSentence(sql.ToString, connection, transaction)

				sql.Length = 0
				' IDENTITY(1,1) starts at 1 and steps by 1, matching the Oracle sequence's START
				' WITH 1 INCREMENT BY 1, so both engines number new rows the same way.
				sql.Append("CREATE TABLE RECOMMENDEDCALIBRATORS (CODE int IDENTITY(1,1) PRIMARY KEY, PROCEDURECODE int, CALIBRATORCODE int, CALIBRATORMODELCODE int)")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD RECOMMENDEDCALIBRATORS nvarchar(2000)", connection, transaction)

				sql.Length = 0
				sql.Append("CREATE TABLE LOOPSUPPLY (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDURE ")
				' Here the foreign key is declared inline on the new column, so no column list
				' follows FOREIGN KEY.
				sql.Append("ADD LOOPSUPPLYCODE int CONSTRAINT FK_CALPROC_LOOPSUPPLY FOREIGN KEY REFERENCES LOOPSUPPLY(CODE) NOT FOR REPLICATION ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

				sql.Length = 0
				sql.Append("ALTER TABLE CALPROCEDUREHISTORY ")
				sql.Append("ADD LOOPSUPPLYCODE int CONSTRAINT FK_CALPROCHIST_LOOPSUPPLY FOREIGN KEY REFERENCES LOOPSUPPLY(CODE) NOT FOR REPLICATION ")
				ExecuteConversionSentence(sql.ToString(), connection, transaction)

			End If

			' All foreign keys on the six old tables are dropped before any DROP TABLE below, so
			' none of these named constraints can block a drop.
			ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE DROP CONSTRAINT FK_CALPOINTMODULE_CALPOINT", connection, transaction)
			ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE DROP CONSTRAINT FK_CALPOINTMODULE_IOMODULE", connection, transaction)

			If ValleRo.Helpers.IsOracle Then
				' The Oracle constraint names are cut to 30 characters, the limit Oracle has long
				' applied to identifiers, so they differ from the full names in the other branch
				' and must be kept exactly as created.
				ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_CALPO", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_RECOM", connection, transaction)
			Else
				ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_CALPOINTHISTORY", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_RECOMMODULEHISTORY", connection, transaction)
			End If

			ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_CALMODULE", connection, transaction)
			ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_MODULEMODEL", connection, transaction)
			ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_RECOMCALIBRATOR", connection, transaction)

			ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_ENTITY", connection, transaction)

			If ValleRo.Helpers.IsOracle Then
				' The same per-engine naming applies to this single constraint: the Oracle name
				' ends at 30 characters.
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALPROCEDUR", connection, transaction)
			Else
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALPROCEDURE", connection, transaction)
			End If

			ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALMODEL", connection, transaction)
			ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALIBRATOR", connection, transaction)
			If ValleRo.Helpers.IsOracle Then
				ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_CALMODUL", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_RECOMCAL", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_CALI", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_ENTI", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_EVEN", connection, transaction)
			Else
				ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_CALMODULE", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_RECOMCALIBRATORHISTORY", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_CALIBRATOR", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_ENTITYHISTORY", connection, transaction)
				ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_EVENTHISTORY", connection, transaction)
			End If

			' With the constraints gone, the tables are dropped, history tables included, together
			' with any data they still hold.
			ExecuteConversionSentence("DROP TABLE CALPOINTMODULE", connection, transaction)
			ExecuteConversionSentence("DROP TABLE CALPOINTMODULEHISTORY", connection, transaction)
			ExecuteConversionSentence("DROP TABLE RECOMMODULE", connection, transaction)
			ExecuteConversionSentence("DROP TABLE RECOMCALIBRATOR", connection, transaction)
			ExecuteConversionSentence("DROP TABLE RECOMMODULEHISTORY", connection, transaction)
			ExecuteConversionSentence("DROP TABLE RECOMCALIBRATORHISTORY", connection, transaction)

			' These exclusions name the new unit-code column on both tables; they run after the
			' DELETE at the top, which would otherwise not remove them anyway since it targets
			' other field names.
			ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALPROCEDURE','SWFINALRAMPDELAYUNITCODE')", connection, transaction)
			ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALPROCEDUREHISTORY','SWFINALRAMPDELAYUNITCODE')", connection, transaction)

			' just update UI accessible functions (due to changed actions behaviour)
			Dim text As String = uiText.GetUniversalText("DBconv_TransferFunction_UserDefinedPoints", "User Defined Transfer Function")
			' The text is bound to the OleDb ? placeholder through the VALUEPARAM parameter rather
			' than joined into the SQL, so quotes in translated text cannot break the statement;
			' row 64 is also marked as not removed.
			ExecuteConversionSentenceWithParameter("UPDATE TRANSFERFUNCTION SET REMOVED = 0, VALUE = ? WHERE CODE = 64",
												   "VALUEPARAM", text, connection, transaction)

			text = GetTruncatedActionText("ACTION_-10430", "Printing - Audit Trail")
			' The action row uses the fixed code -10430, and its name comes from
			' GetTruncatedActionText, again passed through the ? placeholder.
			ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY) " & _
												   " VALUES(-10430, ? ,1,1)", "VALUEPARAM", text, connection, transaction)

			sql.Length = 0
			' The report type row is added before the audit trail report insert below, which
			' refers to its type through ReportTypes.AuditTrail.
			sql.Append("INSERT INTO REPORTTYPE(CODE,VALUE,REMOVED) VALUES(16,'Audit Trail',0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			' The audit trail report layout is loaded only for the full version; the light version
			' skips the file read and the report insert.
			If (Not _isLightVersion) Then
				Try
					' The file name has no directory, so it is resolved against the process's
					' current directory.
					Dim reader As New System.IO.StreamReader("AuditTrailReport.lst", System.Text.Encoding.Default)
					Dim layoutData As String = reader.ReadToEnd
					reader.Close()
					' The shared command is pointed at this connection and transaction before
					' running, so the report insert commits or rolls back together with the rest
					' of the conversion.
					cmdAddReport.Connection = connection
					cmdAddReport.Transaction = transaction
					cmdAddReport.Parameters("REPORTTYPECODE").Value = ReportTypes.AuditTrail
					cmdAddReport.Parameters("NAME").Value = uiText.GetUniversalText("AuditTrailReport", "AuditTrailReport") & ".lst"
					cmdAddReport.Parameters("DESCRIPTION").Value = uiText.GetUniversalText("ATReportDescription", "Report for printing Audit Trail.")
					cmdAddReport.Parameters("LAYOUTDATA").Value = layoutData
					cmdAddReport.ExecuteNonQuery()
				Catch
				End Try
			End If

			' Codes 0 to 4 are written explicitly because LOOPSUPPLY has no automatic key on
			' either engine; codes 3 and 4 are inserted already flagged REMOVED = 1.
			ExecuteConversionSentence("INSERT INTO LOOPSUPPLY(CODE,VALUE,REMOVED) VALUES(0,'OFF',0)", connection, transaction)
			ExecuteConversionSentence("INSERT INTO LOOPSUPPLY(CODE,VALUE,REMOVED) VALUES(1,'24V',0)", connection, transaction)
			ExecuteConversionSentence("INSERT INTO LOOPSUPPLY(CODE,VALUE,REMOVED) VALUES(2,'24V HART',0)", connection, transaction)
			ExecuteConversionSentence("INSERT INTO LOOPSUPPLY(CODE,VALUE,REMOVED) VALUES(3,'24V FIELDBUS',1)", connection, transaction)
			ExecuteConversionSentence("INSERT INTO LOOPSUPPLY(CODE,VALUE,REMOVED) VALUES(4,'28V HART',1)", connection, transaction)

			' Runs only after the LOOPSUPPLY rows exist and after LOOPSUPPLYCODE was added with
			' its foreign key, so any code values this call writes can refer to rows 0 to 4.
			ConvertBooleanLoopsupplyToLoopsupplycode(connection, transaction)

			If (_isLightVersion) Then
				' In the light version these three CALPROCEDURE and DEVICE fields are recorded in
				' HIDDENFIELD; the full version adds no such rows.
				ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALPROCEDURE','RECOMMENDEDCALIBRATORS') ", connection, transaction)
				ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('DEVICE','SENSORSERIALNUMBER') ", connection, transaction)
				ExecuteConversionSentence("INSERT INTO HIDDENFIELD(TABLENAME,FIELDNAME) VALUES('CALPROCEDURE','USEPREVIOUSCALIBRATIONPOINTS') ", connection, transaction)
			End If

			' The SENSORTYPE inserts with explicit negative CODE values sit between this False
			' call and the True call after them, and must stay inside that pair.
			SystemCodeGenerationSetting("SENSORTYPE", False, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			' Each sensor type row has a fixed negative code from -136 to -141 and
			' SENSORFAMILYCODE -1; the VALUE and DESCRIPTION texts are stored exactly as written.
			sql.Append("VALUES (-136, -1, '50P (391)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			sql.Append("VALUES (-137, -1, '100P (391)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			sql.Append("VALUES (-138, -1, '500P (391)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			sql.Append("VALUES (-139, -1, '1000P (391)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			sql.Append("VALUES (-140, -1, '50M (428)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			sql.Length = 0
			sql.Append("INSERT INTO SENSORTYPE ")
			sql.Append("(CODE, SENSORFAMILYCODE, VALUE, DESCRIPTION, REMOVED) ")
			sql.Append("VALUES (-141, -1, '100M (428)06', 'GOST R 8.625-2006', 0)")
			ExecuteConversionSentence(sql.ToString, connection, transaction)

			' The setting is switched back on once the fixed-code rows are in.
			SystemCodeGenerationSetting("SENSORTYPE", True, connection, transaction)

			If Not ValleRo.Helpers.IsOracle Then
				' Only the non-Oracle schema gets this DBLOG column change; Oracle's PERSONID
				' column is left as it is.
				ExecuteConversionSentence("ALTER TABLE DBLOG ALTER COLUMN PERSONID nvarchar(20)", connection, transaction)
			End If

			' Passes 20 to the progress callback once every statement above has run.
			_updateProgressBar(20)

		Catch ex As Exception
			' A bare Throw rethrows the caught exception with its original stack trace, so the
			' caller sees the failing statement's error and can roll back the transaction.
			Throw
		End Try

	End Sub


End Class
