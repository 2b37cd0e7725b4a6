' Upgrades a calibration database to version 1.18 on a connection and transaction that the caller
' supplies. ConvertToVersion_1_18 first branches on IsOracle and issues Oracle or SQL Server DDL.
' That DDL creates the scale result, scale weight, filter and lookup tables, and adds columns and
' keys to existing procedure, point, repeat and accessibility tables. Shared statements then seed
' lookup rows, mass and pressure units, formulas, actions, a weighing-instrument function with its
' procedure, entities and points, and pressure module models with their ranges. Later inserts
' depend on rows and columns made earlier, so step order matters. A few blocks swallow their own
' errors; every other failure is rethrown to the caller.
Imports System.Text
Imports ValleRo.SuitabilityStrings
Imports System.Data.OleDb
Imports BwDbCache
Imports ValleRo.Helpers
Imports ElreTix

Partial Public Class DbhDBConversion
    Inherits DbhBase
    ''' <summary>
    ''' Runs the whole 1.18 conversion as one fixed sequence. The connection and transaction are
    ''' handed to every helper call, so all statements share the caller's transaction. Failures
    ''' inside the blocks with empty Catch clauses are ignored. Any other exception leaves through
    ''' the outer Catch, which rethrows it unchanged, so the caller decides what happens to the
    ''' transaction. The progress call at the very end is reached only when nothing escaped.
    ''' </summary>
    Private Sub ConvertToVersion_1_18(ByVal connection As System.Data.OleDb.OleDbConnection, ByVal transaction As System.Data.OleDb.OleDbTransaction)

        ' One builder is reused for every statement, and each block first sets Length to 0 to
        ' empty it. Without that reset, the next statement would be appended to the previous text
        ' and both would be sent as one malformed command.
        Dim sqlText As New StringBuilder
        ' Holds each text returned by uiText.GetUniversalText only until it is passed as a
        ' parameter value; it is overwritten before every use.
        Dim text As String
        Try
            ' Both branches build the same tables, columns and constraint names, each in its own
            ' dialect. Oracle uses NUMBER, FLOAT(53), varchar2 and CLOB, with a sequence plus a
            ' trigger for generated keys. The Else branch uses int, tinyint, float, nvarchar and
            ' ntext, with IDENTITY(1,1). A schema change added to one branch needs its twin, with
            ' the same constraint name, in the other; otherwise the shared statements after the If
            ' meet different schemas.
            If IsOracle Then
                With sqlText
                    .Length = 0
                    ' REPEATCODE is NOT NULL and references CALREPEATHISTORY, so every result
                    ' point must belong to an existing repeat row. Across this method, Oracle text
                    ' widths are twice the SQL Server nvarchar widths in the Else branch: 40
                    ' against 20, 128 against 64, 200 against 100 and 1000 against 500. New text
                    ' columns should keep that pairing.
                    .Append("CREATE TABLE SCALERESULTPOINT (CODE NUMBER(10), REPEATCODE NUMBER(10) NOT NULL, POINTNO NUMBER(10), CENTRICPOINT NUMBER(3),")
                    .Append("TAREWEIGHT FLOAT(53), SUBSTITUTIONLOAD FLOAT(53),  SUBSTITUTIONLOADUNCERTAINTY FLOAT(53), ")
                    .Append("ADDITIONALWEIGHT FLOAT(53), INPUT FLOAT(53), INPUTRESOL NUMBER(10), ")
                    .Append("INPUTSTABILITY NUMBER(10), IUNCERT FLOAT(53), CORRECTINPUT FLOAT(53), CORRECTINPUTRESOL NUMBER(10), ")
                    .Append("OUTPUT FLOAT(53), OUTPUTRESOL NUMBER(10), OUTPUTSTABILITY NUMBER(10), OUNCERT FLOAT(53), ")
                    .Append("CORRECTOUTPUT FLOAT(53), CORRECTOUTPUTRESOL NUMBER(10), ERRCALC NUMBER(3), ")
                    .Append("ERRORVALUE FLOAT(53), POINTPASSED NUMBER(3), USERVALUE1 varchar2(40), USERVALUE2 varchar2(40), ")
                    .Append("USERVALUE3 varchar2(40), REMARK varchar2(128), ABSOLUTEERROR FLOAT(53), ")
                    .Append("IWEIGHTUNCERTAINTY FLOAT(53), ECCENTRICITYUNCERTAINTY FLOAT(53), REPEATABILITYUNCERTAINTY FLOAT(53), ")
                    .Append("HYSTERESISUNCERTAINTY FLOAT(53), NOLOADRESOLUTIONUNCERTAINTY FLOAT(53), RESOLUTIONUNCERTAINTY FLOAT(53), EXPANDEDUNCERTAINTY FLOAT(53), ")
                    .Append("CONSTRAINT PK_SCALERESULTPOINT PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_SCALERESPOINT_CALREPHIS FOREIGN KEY(REPEATCODE) REFERENCES CALREPEATHISTORY(CODE))")
                End With
                ' The table is created before its sequence and trigger, because CREATE TRIGGER ...
                ' ON SCALERESULTPOINT needs the table to exist already.
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' Numbers start at 1 and step by 1. NOCYCLE makes nextval fail rather than
                    ' wrap when MAXVALUE is reached. CACHE 20 lets Oracle hand out values in
                    ' blocks, so the generated codes can contain gaps.
                    .Append("CREATE SEQUENCE S_SCALERESULTPOINT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' This BEFORE INSERT row trigger sets :new.CODE from
                    ' S_SCALERESULTPOINT.nextval on every insert, replacing any CODE the statement
                    ' gave. It is the Oracle counterpart of the IDENTITY column in the Else
                    ' branch. The trigger may share the table's name because Oracle keeps triggers
                    ' in their own namespace.
                    .Append("CREATE TRIGGER SCALERESULTPOINT BEFORE ")
                    .Append("INSERT ON SCALERESULTPOINT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_SCALERESULTPOINT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' Each SCALEWEIGHT row ties one result point to a weight set in CALIBRATOR and
                    ' a single weight in CALMODULE. Only SCALERESULTPOINTCODE is NOT NULL, so
                    ' either weight reference may stay empty. SCALERESULTPOINT must already exist
                    ' for the first foreign key to compile.
                    .Append("CREATE TABLE SCALEWEIGHT (CODE NUMBER(10), SCALERESULTPOINTCODE NUMBER(10) NOT NULL, ")
                    .Append("WEIGHTSETCODE NUMBER(10), WEIGHTCODE NUMBER(10), ")
                    .Append("CONSTRAINT PK_SCALEWEIGHT PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_SCAWEIGHT_SCARESPOINT FOREIGN KEY(SCALERESULTPOINTCODE)REFERENCES SCALERESULTPOINT(CODE), ")
                    .Append("CONSTRAINT FK_SCALEWEIGHT_CALIBRATOR FOREIGN KEY(WEIGHTSETCODE) REFERENCES CALIBRATOR(CODE), ")
                    .Append("CONSTRAINT FK_SCALEWEIGHT_CALMODULE FOREIGN KEY(WEIGHTCODE) REFERENCES CALMODULE(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' Same key scheme as S_SCALERESULTPOINT (start 1, step 1, no cycle, cache 20),
                    ' and the trigger below fills SCALEWEIGHT.CODE the same way.
                    .Append("CREATE SEQUENCE S_SCALEWEIGHT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TRIGGER SCALEWEIGHT BEFORE ")
                    .Append("INSERT ON SCALEWEIGHT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_SCALEWEIGHT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' ACCURACYCLASS and the two uncertainty tables after it are code/value lookups
                    ' with a REMOVED flag and no sequence or trigger. Their rows are therefore
                    ' inserted with explicit codes after the If. All three must exist before the
                    ' CALPROCEDURE columns that reference them are added further down.
                    .Append("CREATE TABLE ACCURACYCLASS (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_ACCURACYCLASS PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE UNCERTAINTYATNOLOADPOINT (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_UNCERTAINTYATNOLOADPOINT PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE NOLOADRESOLUTIONUNCERTAINTY (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_NOLOADRESOLUTIONUNCERTAINTY PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' FUNCSCALE holds, per FUNC row, four verification divisions, four actual
                    ' divisions, four range-zero division values and an integer SCALEDIVISION.
                    ' FUNCCODE may be NULL and references FUNC(FUNCCODE). The seed row inserted
                    ' later uses -41 for both CODE and FUNCCODE.
                    .Append("CREATE TABLE FUNCSCALE (CODE NUMBER(10), FUNCCODE NUMBER(10), ")
                    .Append("VERIFICATIONSCALEDIVISION1 FLOAT(53), VERIFICATIONSCALEDIVISION2 FLOAT(53), ")
                    .Append("VERIFICATIONSCALEDIVISION3 FLOAT(53), VERIFICATIONSCALEDIVISION4 FLOAT(53), ")
                    .Append("ACTUALSCALEDIVISION1 FLOAT(53), ACTUALSCALEDIVISION2 FLOAT(53), ")
                    .Append("ACTUALSCALEDIVISION3 FLOAT(53), ACTUALSCALEDIVISION4 FLOAT(53), ")
                    .Append("SCALEDIVISION1RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION2RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION3RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION4RANGE0 FLOAT(53), SCALEDIVISION NUMBER(10), ")
                    .Append("CONSTRAINT PK_FUNCSCALE PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_FUNC_FUNCSCALE FOREIGN KEY(FUNCCODE) REFERENCES FUNC(FUNCCODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' FUNCSCALE gets the same sequence and trigger scheme, so on Oracle the
                    ' trigger replaces any CODE given in an INSERT with nextval. The later insert
                    ' of CODE -41 therefore sits between SystemCodeGenerationSetting calls for
                    ' FUNCSCALE.
                    .Append("CREATE SEQUENCE S_FUNCSCALE INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TRIGGER FUNCSCALE BEFORE ")
                    .Append("INSERT ON FUNCSCALE ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_FUNCSCALE.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' FUNCSCALEHISTORY mirrors the value columns of FUNCSCALE but is keyed by
                    ' EVENTCODE. That column is both the primary key and a foreign key to
                    ' EVENTHISTORY, so each event holds at most one scale record and no sequence
                    ' is needed.
                    .Append("CREATE TABLE FUNCSCALEHISTORY (EVENTCODE NUMBER(10), ")
                    .Append("VERIFICATIONSCALEDIVISION1 FLOAT(53), VERIFICATIONSCALEDIVISION2 FLOAT(53), ")
                    .Append("VERIFICATIONSCALEDIVISION3 FLOAT(53), VERIFICATIONSCALEDIVISION4 FLOAT(53), ")
                    .Append("ACTUALSCALEDIVISION1 FLOAT(53), ACTUALSCALEDIVISION2 FLOAT(53), ")
                    .Append("ACTUALSCALEDIVISION3 FLOAT(53), ACTUALSCALEDIVISION4 FLOAT(53), ")
                    .Append("SCALEDIVISION1RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION2RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION3RANGE0 FLOAT(53), ")
                    .Append("SCALEDIVISION4RANGE0 FLOAT(53), SCALEDIVISION NUMBER(10), ")
                    .Append("CONSTRAINT PK_FUNCSCALEHISTORY PRIMARY KEY(EVENTCODE), ")
                    .Append("CONSTRAINT FK_EVENTHIST_FUNCSCAHIST FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' REPEATTYPE must exist before the ALTER statements below add REPEATTYPECODE
                    ' foreign keys that point at it; its rows are inserted after the If.
                    .Append("CREATE TABLE REPEATTYPE (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_REPEATTYPE PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' Oracle accepts several ADD clauses in one ALTER TABLE, so the column and its
                    ' foreign key go in a single statement. Existing rows get NULL in the new
                    ' column until the UPDATE statements after the If set it to 1.
                    .Append("ALTER TABLE CALPOINT ADD REPEATTYPECODE NUMBER(10) ADD ")
                    .Append("CONSTRAINT FK_CALPOINT_REPEATTYPE FOREIGN KEY(REPEATTYPECODE) REFERENCES REPEATTYPE(CODE)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE CALPOINTHISTORY ADD REPEATTYPECODE NUMBER(10) ADD ")
                    .Append("CONSTRAINT FK_CALPOINTHISTORY_REPEATTYPE FOREIGN KEY(REPEATTYPECODE) REFERENCES REPEATTYPE(CODE)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' Adds four float columns and REPEATTYPECODE to CALREPEATHISTORY in one
                    ' statement; CALREPEATAVERAGE gets only ENVTEMPAFTER in the next statement.
                    .Append("ALTER TABLE CALREPEATHISTORY ADD SCAREPEATABILITYSTDDEVIATION FLOAT(53) ADD SCAMINIMUMWEIGHTSTDDEVIATION FLOAT(53) ")
                    .Append("ADD SCAMINIMUMWEIGHTUNCERTAINTY FLOAT(53) ADD ENVTEMPAFTER FLOAT(53) ADD REPEATTYPECODE NUMBER(10) ")
                    .Append("ADD CONSTRAINT FK_CALREPHIST_REPTYPE FOREIGN KEY(REPEATTYPECODE) REFERENCES REPEATTYPE(CODE)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE CALREPEATAVERAGE ADD ENVTEMPAFTER FLOAT(53)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' SCALEMASS and ECCENTRICITYUNCERTAINTY are further code/value lookups. They
                    ' are created here, before the CALPROCEDURE statement, because that statement
                    ' adds foreign keys to both.
                    .Append("CREATE TABLE SCALEMASS(CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_SCALEMASS PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE ECCENTRICITYUNCERTAINTY (CODE NUMBER(10), VALUE varchar2(128), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_ECCENTRICITYUNCERTAINTY PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' Adds the scale settings to CALPROCEDURE: five reject-if-error values, five
                    ' error ranges, flags stored as NUMBER(3), two limits, and five codes. Each
                    ' code has a foreign key to one of the lookup tables created above. All five
                    ' tables must exist at this point. This statement is outside any inner Try, so
                    ' its failure ends the conversion.
                    .Append("ALTER TABLE CALPROCEDURE ADD LOOPSUPPLY NUMBER(3) ADD SCALEREJECTIFERROR1 FLOAT(53) ADD SCALEREJECTIFERROR2 FLOAT(53) ADD SCALEREJECTIFERROR3 FLOAT(53) ")
                    .Append("ADD SCALEREJECTIFERROR4 FLOAT(53) ADD SCALEREJECTIFERROR5 FLOAT(53) ADD SCALEREJECTIFERRORRESOLUTION NUMBER(10) ADD SCALESERVICEERROR NUMBER(3) ")
                    .Append("ADD SCALEERRORRANGE1 FLOAT(53) ADD SCALEERRORRANGE2 FLOAT(53) ADD SCALEERRORRANGE3 FLOAT(53) ADD SCALEERRORRANGE4 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE5 FLOAT(53) ADD HYSTERESISUNCERTAINTYINCLUDED NUMBER(3) ADD SCAREPEATABILITYSTDDEVLIMIT FLOAT(53) ADD SCAMINIMUMWEIGHTUNCERTLIMIT FLOAT(53) ")
                    .Append("ADD SCALEACCURACYCLASSCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_ACCURACYCLASS FOREIGN KEY(SCALEACCURACYCLASSCODE) REFERENCES ACCURACYCLASS(CODE) ")
                    .Append("ADD SCALEMASSCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_SCALEMASS FOREIGN KEY(SCALEMASSCODE) REFERENCES SCALEMASS(CODE) ")
                    .Append("ADD ECCENTRICITYUNCERTAINTYCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_ECCENTUNCERT FOREIGN KEY(ECCENTRICITYUNCERTAINTYCODE) REFERENCES ECCENTRICITYUNCERTAINTY(CODE) ")
                    .Append("ADD UNCERTATNOLOADPOINTCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_UNCERTATNOLOAD FOREIGN KEY(UNCERTATNOLOADPOINTCODE) REFERENCES UNCERTAINTYATNOLOADPOINT(CODE) ")
                    .Append("ADD NOLOADRESOLUNCERTCODE NUMBER(10) ADD CONSTRAINT FK_CALPROC_NOLOADRESOLUNCERT FOREIGN KEY(NOLOADRESOLUNCERTCODE) REFERENCES NOLOADRESOLUTIONUNCERTAINTY(CODE)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' CALPROCEDUREHISTORY receives the same columns as CALPROCEDURE, but with its
                    ' own constraint names, because constraint names must be unique within the
                    ' schema. When one of the two column lists changes, the other must change to
                    ' match.
                    .Append("ALTER TABLE CALPROCEDUREHISTORY ADD LOOPSUPPLY NUMBER(3) ADD SCALEREJECTIFERROR1 FLOAT(53) ADD SCALEREJECTIFERROR2 FLOAT(53) ADD SCALEREJECTIFERROR3 FLOAT(53) ")
                    .Append("ADD SCALEREJECTIFERROR4 FLOAT(53) ADD SCALEREJECTIFERROR5 FLOAT(53) ADD SCALEREJECTIFERRORRESOLUTION NUMBER(10) ADD SCALESERVICEERROR NUMBER(3) ")
                    .Append("ADD SCALEERRORRANGE1 FLOAT(53) ADD SCALEERRORRANGE2 FLOAT(53) ADD SCALEERRORRANGE3 FLOAT(53) ADD SCALEERRORRANGE4 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE5 FLOAT(53) ADD HYSTERESISUNCERTAINTYINCLUDED NUMBER(3) ADD SCAREPEATABILITYSTDDEVLIMIT FLOAT(53) ADD SCAMINIMUMWEIGHTUNCERTLIMIT FLOAT(53) ")
                    .Append("ADD SCALEACCURACYCLASSCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_ACCUCLASS FOREIGN KEY(SCALEACCURACYCLASSCODE) REFERENCES ACCURACYCLASS(CODE) ")
                    .Append("ADD SCALEMASSCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_SCALEMASS FOREIGN KEY(SCALEMASSCODE) REFERENCES SCALEMASS(CODE) ")
                    .Append("ADD ECCENTRICITYUNCERTAINTYCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_ECCENTUNCERT FOREIGN KEY(ECCENTRICITYUNCERTAINTYCODE) REFERENCES ECCENTRICITYUNCERTAINTY(CODE)")
                    .Append("ADD UNCERTATNOLOADPOINTCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_UNCERTATNOLOAD FOREIGN KEY(UNCERTATNOLOADPOINTCODE) REFERENCES UNCERTAINTYATNOLOADPOINT(CODE) ")
                    .Append("ADD NOLOADRESOLUNCERTCODE NUMBER(10) ADD CONSTRAINT FK_CALPROCHIST_NOLOADRESUNCER FOREIGN KEY(NOLOADRESOLUNCERTCODE) REFERENCES NOLOADRESOLUTIONUNCERTAINTY(CODE)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' ISWEIGHTSET starts NULL for existing models; the UPDATE after the If sets it
                    ' to 0 on every row.
                    .Append("ALTER TABLE CALMODEL ADD ISWEIGHTSET NUMBER(3)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' FILTER stores a named filter owned by one user code, with its criteria text
                    ' and an optional description. FILTERNAME, ONLYFORUSERCODE and ISPOS are NOT
                    ' NULL, so every insert must supply all three. CODE comes from S_FILTER
                    ' through the trigger below.
                    .Append("CREATE TABLE FILTER (CODE NUMBER(10), FILTERNAME varchar2(200) NOT NULL, ")
                    .Append("ONLYFORUSERCODE NUMBER(10) NOT NULL, FILTERCRITERIAS CLOB, DESCRIPTION varchar2(1000), ISPOS NUMBER(3) NOT NULL, ")
                    .Append("CONSTRAINT PK_FILTER PRIMARY KEY(CODE)) ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE SEQUENCE S_FILTER INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TRIGGER FILTER BEFORE ")
                    .Append("INSERT ON FILTER ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_FILTER.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' FILTERCODE is both the primary key and a foreign key to FILTER, so each
                    ' filter has at most one stored SQL query.
                    .Append("CREATE TABLE FILTERQUERY (FILTERCODE NUMBER(10) NOT NULL, SQLQUERY CLOB, ")
                    .Append("CONSTRAINT PK_FILTERQUERY PRIMARY KEY(FILTERCODE), ")
                    .Append("CONSTRAINT FK_FILTERQUERY_FILTER FOREIGN KEY(FILTERCODE) REFERENCES FILTER(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' Link table between filters and person groups. The composite key allows each
                    ' person group once per filter, and both columns are foreign keys, so the
                    ' FILTER and PERSONGROUP rows must exist first.
                    .Append("CREATE TABLE FILTERACCESSIBILITY (FILTERCODE NUMBER(10) NOT NULL, PGRPCODE NUMBER(10) NOT NULL, ")
                    .Append("CONSTRAINT PK_FILTERACCESSIBILITY PRIMARY KEY(FILTERCODE,PGRPCODE), ")
                    .Append("CONSTRAINT FK_FILTERACCESS_FILTER FOREIGN KEY(FILTERCODE) REFERENCES FILTER(CODE), ")
                    .Append("CONSTRAINT FK_FILTERACCESS_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' The new column stays NULL until the loop after the entity resolution read
                    ' fills it per repeat code.
                    .Append("ALTER TABLE REGULARRESULTPOINT ADD RESOLUTIONUNCERTAINTY FLOAT(53)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                ' The five existing accessibility tables get NOT NULL on both key columns, and
                ' then a composite primary key. Each statement has its own empty Catch. A table
                ' that already has the setting, or holds nulls or duplicate pairs, is left as it
                ' was, and the remaining statements still run. The NOT NULL changes come first so
                ' that the key columns no longer allow nulls when the keys are added.
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY MODIFY CALIBRATORCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY MODIFY PGRPCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY MODIFY CALMODULECODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY MODIFY PGRPCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY MODIFY DEVCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY MODIFY PGRPCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY MODIFY PLANTCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY MODIFY PGRPCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY MODIFY POSCODE NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY MODIFY PGRPCODE NOT NULL ", connection, transaction)
                Catch
                End Try

                ' Each composite key makes a person group appear only once per object in that
                ' table. If the key already exists, or the data holds duplicate or null pairs, the
                ' error is swallowed and that table keeps its previous state.
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY ADD CONSTRAINT PK_CALIBRATORACCESSIBILITY PRIMARY KEY(CALIBRATORCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY ADD CONSTRAINT PK_CALMODULEACCESSIBILITY PRIMARY KEY(CALMODULECODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY ADD CONSTRAINT PK_DEVICEACCESSIBILITY PRIMARY KEY(DEVCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY ADD CONSTRAINT PK_PLANTACCESSIBILITY PRIMARY KEY(PLANTCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY ADD CONSTRAINT PK_POSITIONACCESSIBILITY PRIMARY KEY(POSCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try

                With sqlText
                    .Length = 0
                    ' Both resolution columns are added in one statement; existing MODRANGE rows
                    ' keep NULL in both.
                    .Append("ALTER TABLE MODRANGE ADD RANGE0RESOLUTION NUMBER(10) ADD RANGE100RESOLUTION NUMBER(10)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' ISDIGITAL is filled after the If: all rows are set to 0, and then the
                    ' selected methods are set to 1.
                    .Append("ALTER TABLE DIOMETHOD ADD ISDIGITAL NUMBER(3)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' The three DBLOCK columns are set to 0 on every INFO row near the end of the
                    ' method.
                    .Append("ALTER TABLE INFO ADD DBLOCKRESULT NUMBER(10) ADD DBLOCKFUNCTION NUMBER(10) ADD DBLOCKPROCEDURE NUMBER(10)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

            Else
                With sqlText
                    .Length = 0
                    ' SQL Server twin of the Oracle SCALERESULTPOINT definition. IDENTITY(1,1)
                    ' replaces the sequence and trigger, and foreign keys are written inline on
                    ' their columns. Every foreign key in this branch carries NOT FOR REPLICATION,
                    ' so the check is skipped for changes applied by replication agents.
                    .Append("CREATE TABLE SCALERESULTPOINT (CODE int IDENTITY(1,1) PRIMARY KEY, REPEATCODE int NOT NULL ")
                    .Append("CONSTRAINT FK_SCALERESPOINT_CALREPHIS FOREIGN KEY REFERENCES CALREPEATHISTORY(CODE) NOT FOR REPLICATION, ")
                    .Append("POINTNO int, CENTRICPOINT tinyint, TAREWEIGHT float, SUBSTITUTIONLOAD float, SUBSTITUTIONLOADUNCERTAINTY float, ")
                    .Append("ADDITIONALWEIGHT float, INPUT float, INPUTRESOL int, ")
                    .Append("INPUTSTABILITY int, IUNCERT float, CORRECTINPUT float, CORRECTINPUTRESOL int, ")
                    .Append("OUTPUT float, OUTPUTRESOL int, OUTPUTSTABILITY int, OUNCERT float, ")
                    .Append("CORRECTOUTPUT float, CORRECTOUTPUTRESOL int, ERRCALC tinyint, ERRORVALUE float, ")
                    .Append("POINTPASSED tinyint, USERVALUE1 nvarchar(20), USERVALUE2 nvarchar(20), ")
                    .Append("USERVALUE3 nvarchar(20), REMARK nvarchar(64), ABSOLUTEERROR float, ")
                    .Append("IWEIGHTUNCERTAINTY float, ECCENTRICITYUNCERTAINTY float, REPEATABILITYUNCERTAINTY float, ")
                    .Append("HYSTERESISUNCERTAINTY float, NOLOADRESOLUTIONUNCERTAINTY float, RESOLUTIONUNCERTAINTY float, EXPANDEDUNCERTAINTY float)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' Same shape as the Oracle SCALEWEIGHT table: only SCALERESULTPOINTCODE is NOT
                    ' NULL, and all three foreign keys keep the Oracle constraint names.
                    .Append("CREATE TABLE SCALEWEIGHT (CODE int IDENTITY(1,1) PRIMARY KEY, SCALERESULTPOINTCODE int NOT NULL ")
                    .Append("CONSTRAINT FK_SCAWEIGHT_SCARESPOINT FOREIGN KEY REFERENCES SCALERESULTPOINT(CODE) NOT FOR REPLICATION, ")
                    .Append("WEIGHTSETCODE int CONSTRAINT FK_SCALEWEIGHT_CALIBRATOR FOREIGN KEY REFERENCES CALIBRATOR(CODE) NOT FOR REPLICATION, ")
                    .Append("WEIGHTCODE int CONSTRAINT FK_SCALEWEIGHT_CALMODULE FOREIGN KEY REFERENCES CALMODULE(CODE) NOT FOR REPLICATION) ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' These lookups have a plain int key with no IDENTITY, so explicit codes such
                    ' as 1 to 10 or -1 and -2 can be inserted directly.
                    .Append("CREATE TABLE ACCURACYCLASS (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE UNCERTAINTYATNOLOADPOINT (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE NOLOADRESOLUTIONUNCERTAINTY (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' SQL Server rejects an explicit value for an IDENTITY column unless
                    ' IDENTITY_INSERT is on. The later insert of CODE -41 into FUNCSCALE is placed
                    ' between SystemCodeGenerationSetting calls for FUNCSCALE, first with False
                    ' and then with True.
                    .Append("CREATE TABLE FUNCSCALE (CODE int IDENTITY(1,1) PRIMARY KEY, FUNCCODE int ")
                    .Append("CONSTRAINT FK_FUNC_FUNCSCALE FOREIGN KEY REFERENCES FUNC(FUNCCODE) NOT FOR REPLICATION, ")
                    .Append("VERIFICATIONSCALEDIVISION1 float, VERIFICATIONSCALEDIVISION2 float, VERIFICATIONSCALEDIVISION3 float, VERIFICATIONSCALEDIVISION4 float, ")
                    .Append("ACTUALSCALEDIVISION1 float, ACTUALSCALEDIVISION2 float, ACTUALSCALEDIVISION3 float, ACTUALSCALEDIVISION4 float, ")
                    .Append("SCALEDIVISION1RANGE0 float, SCALEDIVISION2RANGE0 float, ")
                    .Append("SCALEDIVISION3RANGE0 float, SCALEDIVISION4RANGE0 float, SCALEDIVISION int)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' EVENTCODE is both the key and the foreign key to EVENTHISTORY here too, so
                    ' there is no IDENTITY.
                    .Append("CREATE TABLE FUNCSCALEHISTORY (EVENTCODE int PRIMARY KEY ")
                    .Append("CONSTRAINT FK_EVENTHIST_FUNCSCAHIST FOREIGN KEY REFERENCES EVENTHISTORY(EVENTCODE) NOT FOR REPLICATION, ")
                    .Append("VERIFICATIONSCALEDIVISION1 float, VERIFICATIONSCALEDIVISION2 float, VERIFICATIONSCALEDIVISION3 float, VERIFICATIONSCALEDIVISION4 float, ")
                    .Append("ACTUALSCALEDIVISION1 float, ACTUALSCALEDIVISION2 float, ACTUALSCALEDIVISION3 float, ACTUALSCALEDIVISION4 float, ")
                    .Append("SCALEDIVISION1RANGE0 float, SCALEDIVISION2RANGE0 float, ")
                    .Append("SCALEDIVISION3RANGE0 float, SCALEDIVISION4RANGE0 float, SCALEDIVISION int)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE REPEATTYPE (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' SQL Server takes the column and its inline constraint after a single ADD;
                    ' the constraint name matches the Oracle branch.
                    .Append("ALTER TABLE CALPOINT ADD REPEATTYPECODE int ")
                    .Append("CONSTRAINT FK_CALPOINT_REPEATTYPE FOREIGN KEY REFERENCES REPEATTYPE(CODE) NOT FOR REPLICATION")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE CALPOINTHISTORY ADD REPEATTYPECODE int ")
                    .Append("CONSTRAINT FK_CALPOINTHISTORY_REPEATTYPE FOREIGN KEY REFERENCES REPEATTYPE(CODE) NOT FOR REPLICATION")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' SQL Server lists several new columns after one ADD, separated by commas,
                    ' where Oracle repeats ADD. Only REPEATTYPECODE carries a foreign key.
                    .Append("ALTER TABLE CALREPEATHISTORY ADD SCAREPEATABILITYSTDDEVIATION float, SCAMINIMUMWEIGHTSTDDEVIATION float, ")
                    .Append("SCAMINIMUMWEIGHTUNCERTAINTY float, ENVTEMPAFTER float, REPEATTYPECODE int ")
                    .Append("CONSTRAINT FK_CALREPHIST_REPTYPE FOREIGN KEY REFERENCES REPEATTYPE(CODE) NOT FOR REPLICATION")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE CALREPEATAVERAGE ADD ENVTEMPAFTER float")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE SCALEMASS (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE ECCENTRICITYUNCERTAINTY (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' Same column set and constraint names as the Oracle CALPROCEDURE statement,
                    ' with inline foreign keys. All five lookup tables were created just above in
                    ' this branch.
                    .Append("ALTER TABLE CALPROCEDURE ADD LOOPSUPPLY tinyint, SCALEREJECTIFERROR1 float, SCALEREJECTIFERROR2 float, SCALEREJECTIFERROR3 float, ")
                    .Append("SCALEREJECTIFERROR4 float, SCALEREJECTIFERROR5 float, SCALEREJECTIFERRORRESOLUTION int, SCALESERVICEERROR tinyint, ")
                    .Append("SCALEERRORRANGE1 float, SCALEERRORRANGE2 float, SCALEERRORRANGE3 float, SCALEERRORRANGE4 float, SCALEERRORRANGE5 float, ")
                    .Append("HYSTERESISUNCERTAINTYINCLUDED tinyint, SCAREPEATABILITYSTDDEVLIMIT float, SCAMINIMUMWEIGHTUNCERTLIMIT float, ")
                    .Append("SCALEACCURACYCLASSCODE int CONSTRAINT FK_CALPROC_ACCURACYCLASS FOREIGN KEY REFERENCES ACCURACYCLASS(CODE) NOT FOR REPLICATION, ")
                    .Append("SCALEMASSCODE int CONSTRAINT FK_CALPROC_SCALEMASS FOREIGN KEY REFERENCES SCALEMASS(CODE) NOT FOR REPLICATION, ")
                    .Append("ECCENTRICITYUNCERTAINTYCODE int CONSTRAINT FK_CALPROC_ECCENTUNCERT FOREIGN KEY REFERENCES ECCENTRICITYUNCERTAINTY(CODE) NOT FOR REPLICATION, ")
                    .Append("UNCERTATNOLOADPOINTCODE int CONSTRAINT FK_CALPROC_UNCERTATNOLOAD FOREIGN KEY REFERENCES UNCERTAINTYATNOLOADPOINT(CODE) NOT FOR REPLICATION, ")
                    .Append("NOLOADRESOLUNCERTCODE int CONSTRAINT FK_CALPROC_NOLOADRESOLUNCERT FOREIGN KEY REFERENCES NOLOADRESOLUTIONUNCERTAINTY(CODE) NOT FOR REPLICATION")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' History twin of the CALPROCEDURE statement, with the FK_CALPROCHIST_
                    ' constraint names used on Oracle.
                    .Append("ALTER TABLE CALPROCEDUREHISTORY ADD LOOPSUPPLY tinyint, SCALEREJECTIFERROR1 float, SCALEREJECTIFERROR2 float, SCALEREJECTIFERROR3 float, ")
                    .Append("SCALEREJECTIFERROR4 float, SCALEREJECTIFERROR5 float, SCALEREJECTIFERRORRESOLUTION int, SCALESERVICEERROR tinyint, ")
                    .Append("SCALEERRORRANGE1 float, SCALEERRORRANGE2 float, SCALEERRORRANGE3 float, SCALEERRORRANGE4 float, SCALEERRORRANGE5 float, ")
                    .Append("HYSTERESISUNCERTAINTYINCLUDED tinyint, SCAREPEATABILITYSTDDEVLIMIT float, SCAMINIMUMWEIGHTUNCERTLIMIT float, ")
                    .Append("SCALEACCURACYCLASSCODE int CONSTRAINT FK_CALPROCHIST_ACCUCLASS FOREIGN KEY REFERENCES ACCURACYCLASS(CODE) NOT FOR REPLICATION, ")
                    .Append("SCALEMASSCODE int CONSTRAINT FK_CALPROCHIST_SCALEMASS FOREIGN KEY REFERENCES SCALEMASS(CODE) NOT FOR REPLICATION, ")
                    .Append("ECCENTRICITYUNCERTAINTYCODE int CONSTRAINT FK_CALPROCHIST_ECCENTUNCERT FOREIGN KEY REFERENCES ECCENTRICITYUNCERTAINTY(CODE) NOT FOR REPLICATION, ")
                    .Append("UNCERTATNOLOADPOINTCODE int CONSTRAINT FK_CALPROCHIST_UNCERTATNOLOAD FOREIGN KEY REFERENCES UNCERTAINTYATNOLOADPOINT(CODE) NOT FOR REPLICATION, ")
                    .Append("NOLOADRESOLUNCERTCODE int CONSTRAINT FK_CALPROCHIST_NOLOADRESUNCER FOREIGN KEY REFERENCES NOLOADRESOLUTIONUNCERTAINTY(CODE) NOT FOR REPLICATION")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE CALMODEL ADD ISWEIGHTSET tinyint")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' FILTER mirrors the Oracle table, with ntext for the criteria. It has no
                    ' foreign key on ONLYFORUSERCODE in either branch.
                    .Append("CREATE TABLE FILTER (CODE int IDENTITY(1,1) PRIMARY KEY, ")
                    .Append("FILTERNAME nvarchar(100) NOT NULL, ONLYFORUSERCODE int NOT NULL, FILTERCRITERIAS ntext, DESCRIPTION nvarchar(500), ISPOS tinyint NOT NULL) ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    .Append("CREATE TABLE FILTERQUERY (FILTERCODE int PRIMARY KEY ")
                    .Append("CONSTRAINT FK_FILTERQUERY_FILTER FOREIGN KEY REFERENCES FILTER(CODE) NOT FOR REPLICATION, ")
                    .Append("SQLQUERY ntext) ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                With sqlText
                    .Length = 0
                    ' The composite primary key is declared as a table constraint after both
                    ' columns because it spans two columns.
                    .Append("CREATE TABLE FILTERACCESSIBILITY (FILTERCODE int NOT NULL CONSTRAINT FK_FILTERACCESS_FILTER FOREIGN KEY REFERENCES FILTER(CODE) NOT FOR REPLICATION, ")
                    .Append("PGRPCODE int NOT NULL CONSTRAINT FK_FILTERACCESS_PGRP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION, ")
                    .Append("CONSTRAINT PK_FILTERACCESSIBILITY PRIMARY KEY(FILTERCODE,PGRPCODE)) ")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE REGULARRESULTPOINT ADD RESOLUTIONUNCERTAINTY float")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                ' SQL Server's ALTER COLUMN needs the full type, so INT is restated along with NOT
                ' NULL. SQL Server also rejects a primary key on a nullable column, which is why
                ' these statements run before the keys are added.
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY ALTER COLUMN CALIBRATORCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY ALTER COLUMN PGRPCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY ALTER COLUMN CALMODULECODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY ALTER COLUMN PGRPCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY ALTER COLUMN DEVCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY ALTER COLUMN PGRPCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY ALTER COLUMN PLANTCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY ALTER COLUMN PGRPCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY ALTER COLUMN POSCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY ALTER COLUMN PGRPCODE INT NOT NULL ", connection, transaction)
                Catch
                End Try

                ' Same composite keys as the Oracle branch. Each statement has its own empty
                ' Catch, so an existing key or duplicate data leaves that table as it was.
                Try
                    ExecuteConversionSentence("ALTER TABLE CALIBRATORACCESSIBILITY ADD CONSTRAINT PK_CALIBRATORACCESSIBILITY PRIMARY KEY(CALIBRATORCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE CALMODULEACCESSIBILITY ADD CONSTRAINT PK_CALMODULEACCESSIBILITY PRIMARY KEY(CALMODULECODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE DEVICEACCESSIBILITY ADD CONSTRAINT PK_DEVICEACCESSIBILITY PRIMARY KEY(DEVCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE PLANTACCESSIBILITY ADD CONSTRAINT PK_PLANTACCESSIBILITY PRIMARY KEY(PLANTCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try
                Try
                    ExecuteConversionSentence("ALTER TABLE POSITIONACCESSIBILITY ADD CONSTRAINT PK_POSITIONACCESSIBILITY PRIMARY KEY(POSCODE,PGRPCODE)", connection, transaction)
                Catch
                End Try

                With sqlText
                    .Length = 0
                    ' Adds both MODRANGE resolution columns after one ADD, in the comma-separated
                    ' SQL Server form.
                    .Append("ALTER TABLE MODRANGE ADD RANGE0RESOLUTION int, RANGE100RESOLUTION int")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    .Append("ALTER TABLE DIOMETHOD ADD ISDIGITAL tinyint")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)

                With sqlText
                    .Length = 0
                    ' Adds the three DBLOCK columns; they are set to 0 later.
                    .Append("ALTER TABLE INFO ADD DBLOCKRESULT int, DBLOCKFUNCTION int, DBLOCKPROCEDURE int")
                End With
                ExecuteConversionSentence(sqlText.ToString, connection, transaction)
            End If


            ' Seeds accuracy classes 1 to 10. All ten inserts share one Try, so the first failure
            ' (for example, a code that already exists) skips every later row in this block, and
            ' the method carries on. Rows 1 to 9 are fixed literals. Row 10 takes its text from
            ' uiText and binds it as a parameter, so quotes in the text cannot break the
            ' statement.
            Try
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(1,'OIML I',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(2,'OIML II',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(3,'OIML III',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(4,'OIML IIII',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(5,'HB-44 I',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(6,'HB-44 II',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(7,'HB-44 III',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(8,'HB-44 IIIL',0)", connection, transaction)
                ExecuteConversionSentence("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(9,'HB-44 IIII',0)", connection, transaction)
                text = uiText.GetUniversalText("DBconv_AccuracyClass_Customized", "Customized...")
                ExecuteConversionSentenceWithParameter("INSERT INTO ACCURACYCLASS(CODE,VALUE,REMOVED) VALUES(10,?,0)", "VALUEPARAM", text, connection, transaction)
            Catch ex As Exception
            End Try

            Try
                ' Seeds codes 1, 2 and 4; code 3 is not seeded. The seeded weighing procedure
                ' further down references code 4. A failure skips the rest of this block only.
                text = uiText.GetUniversalText("DBconv_UncertaintyAtNoLoadPoint_Zero", "Zero")
                ExecuteConversionSentenceWithParameter("INSERT INTO UNCERTAINTYATNOLOADPOINT(CODE,VALUE,REMOVED) VALUES(1,?,0)", "VALUEPARAM", text, connection, transaction)
                text = uiText.GetUniversalText("DBconv_UncertaintyAtNoLoadPoint_NoLoadResol", "No Load resolution uncertainty only")
                ExecuteConversionSentenceWithParameter("INSERT INTO UNCERTAINTYATNOLOADPOINT(CODE,VALUE,REMOVED) VALUES(2,?,0)", "VALUEPARAM", text, connection, transaction)
                text = uiText.GetUniversalText("DBconv_UncertaintyAtNoLoadPoint_AsOthers", "As with other loads")
                ExecuteConversionSentenceWithParameter("INSERT INTO UNCERTAINTYATNOLOADPOINT(CODE,VALUE,REMOVED) VALUES(4,?,0)", "VALUEPARAM", text, connection, transaction)
            Catch ex As Exception
            End Try

            Try
                ' Each code matches the divisor in its expression text: code 2 holds
                ' d0/(2*sqrt(3)) and code 4 holds d0/(4*sqrt(3)). The texts are only stored here;
                ' nothing in this method evaluates them.
                ExecuteConversionSentenceWithParameter("INSERT INTO NOLOADRESOLUTIONUNCERTAINTY(CODE,VALUE,REMOVED) VALUES(2,?,0)", "VALUEPARAM", "d0/(2*sqrt(3))", connection, transaction)
                ExecuteConversionSentenceWithParameter("INSERT INTO NOLOADRESOLUTIONUNCERTAINTY(CODE,VALUE,REMOVED) VALUES(4,?,0)", "VALUEPARAM", "d0/(4*sqrt(3))", connection, transaction)
            Catch ex As Exception
            End Try

            ' Unlike the lookup blocks above, the REPEATTYPE inserts are not in a Try, so a failed
            ' insert ends the conversion. These rows must exist before the UPDATE statements that
            ' follow, because REPEATTYPECODE has a foreign key to REPEATTYPE. The seeded points
            ' later use codes 1 to 4.
            text = uiText.GetUniversalText("DBconv_RepeatType_LinearityTest", "Linearity Test")
            ExecuteConversionSentenceWithParameter("INSERT INTO REPEATTYPE(CODE,VALUE,REMOVED) VALUES(1,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_RepeatType_EccentricityTest", "Eccentricity Test")
            ExecuteConversionSentenceWithParameter("INSERT INTO REPEATTYPE(CODE,VALUE,REMOVED) VALUES(2,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_RepeatType_RepeatabilityTest", "Repeatability Test")
            ExecuteConversionSentenceWithParameter("INSERT INTO REPEATTYPE(CODE,VALUE,REMOVED) VALUES(3,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_RepeatType_MinimumWeightTest", "Minimum Weight Test")
            ExecuteConversionSentenceWithParameter("INSERT INTO REPEATTYPE(CODE,VALUE,REMOVED) VALUES(4,?,0)", "VALUEPARAM", text, connection, transaction)
            ' The REPEATTYPECODE columns were added empty, so every existing point, point history
            ' and repeat history row is classed here as type 1, the Linearity Test row just
            ' inserted. The new flags on procedures, procedure history and models are likewise set
            ' to 0 on all rows.
            ExecuteConversionSentence("UPDATE CALPOINT SET REPEATTYPECODE = 1", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPOINTHISTORY SET REPEATTYPECODE = 1", connection, transaction)
            ExecuteConversionSentence("UPDATE CALREPEATHISTORY SET REPEATTYPECODE = 1", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET LOOPSUPPLY = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET SCALESERVICEERROR = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET HYSTERESISUNCERTAINTYINCLUDED = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET LOOPSUPPLY = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET SCALESERVICEERROR = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDUREHISTORY SET HYSTERESISUNCERTAINTYINCLUDED = 0", connection, transaction)
            ExecuteConversionSentence("UPDATE CALMODEL SET ISWEIGHTSET = 0", connection, transaction)

            text = uiText.GetUniversalText("DBconv_ModuleType_Weight", "Weight")
            ' Adds module type 4096 with a fixed code; the pressure module models inserted later
            ' use type code 256.
            ExecuteConversionSentenceWithParameter("INSERT INTO MODULETYPE(CODE,VALUE,REMOVED) VALUES(4096,?,0)", "VALUEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Quantity_Mass", "MASS")
            ' Quantity -15 is the one that all new mass units and the seeded weighing entities
            ' point to, so it has to be inserted before them.
            ExecuteConversionSentenceWithParameter("INSERT INTO QUANTITY(CODE,VALUE,ISINPUT,ISOUTPUT,REMOVED) VALUES(-15,?,1,1,1)", "VALUEPARAM", text, connection, transaction)

            ' The MEASUNIT inserts use explicit negative codes and sit between
            ' SystemCodeGenerationSetting calls for MEASUNIT, first with False and then with True.
            ' The same bracket is used below for FUNC, FUNCSCALE, CALPROCEDURE, ENTITY, CALPOINT
            ' and MODULEMODEL. Any new insert of an explicit code into those tables belongs inside
            ' such a pair.
            SystemCodeGenerationSetting("MEASUNIT", False, connection, transaction)
            text = uiText.GetUniversalText("DBconv_Measunit_ug", "µg")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' Every mass unit refers to -144, the kilogram row, whose own FACTOR is 1. FACTOR
                ' grows as the unit gets smaller: t 0.001, kg 1, g 1000, mg 1000000, µg
                ' 1000000000. So each factor is the count of that unit in one kilogram. SYSTEMCODE
                ' repeats CODE in every row.
                .Append(" VALUES(-141, -15, 1, ?, ?, -144, 1000000000, 0, -141, 0)")
            End With
            ' OleDb binds ? markers by position, not by name. The first name/value pair therefore
            ' fills SIUNIT and the second fills UNITNAME. The fixed symbol goes to SIUNIT and the
            ' looked-up text to UNITNAME.
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "µg", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_mg", "mg")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-142, -15, 1, ?, ?, -144, 1000000, 0, -142, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "mg", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_g", "g")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-143, -15, 1, ?, ?, -144, 1000, 0, -143, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "g", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_kg", "kg")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-144, -15, 1, ?, ?, -144, 1, 0, -144, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "kg", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_tonne", "Mg  (t)")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' The stored symbol is t, while the display text looked up from uiText is Mg  (t).
                ' A factor of 0.001 means one kilogram is 0.001 t.
                .Append(" VALUES(-145, -15, 1, ?, ?, -144, 0.001, 0, -145, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "t", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_UKton", "UK ton")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-146, -15, 1, ?, ?, -144, 0.000984206527611, 0, -146, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "ton", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_shton", "short ton")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-147, -15, 1, ?, ?, -144, 0.001102311310924, 0, -147, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "sh ton", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_lb", "pound")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' Pound and ounce follow the same per-kilogram scheme. As a check, 16 ×
                ' 2.204622621848780 = 35.27396194958048, which matches the ounce factor below.
                .Append(" VALUES(-148, -15, 1, ?, ?, -144, 2.204622621848780, 0, -148, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "lb", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_oz", "ounce")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-149, -15, 1, ?, ?, -144, 35.273961949580400, 0, -149, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "oz", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_ozapoth", "ounce apoth")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' The apothecaries' and troy ounce rows share the factor 32.150722587490200, so
                ' they differ only in code, symbol and name.
                .Append(" VALUES(-150, -15, 1, ?, ?, -144, 32.150722587490200, 0, -150, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "oz apoth", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_oztr", "ounce troy")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-151, -15, 1, ?, ?, -144, 32.150722587490200, 0, -151, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "oz tr", "UNITNAMEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Measunit_carat", "metric carat")
            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' With 1000 g per kilogram and 5000 carats per kilogram, one carat here is 1000 /
                ' 5000 = 0.2 g.
                .Append(" VALUES(-152, -15, 1, ?, ?, -144, 5000, 0, -152, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "carat", "UNITNAMEPARAM", text, connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' The pressure rows use quantity -2 and reference unit -21. They pass the same
                ' literal as both symbol and name, without a uiText lookup. Their ² and °
                ' characters reach the database as parameter values rather than inside SQL
                ' literals.
                .Append(" VALUES(-106, -2, 1, ?, ?, -21, 2.32060380368335, 0, -106, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "ozf/in²", "UNITNAMEPARAM", "ozf/in²", connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-107, -2, 1, ?, ?, -21, 10.1974476583137, 0, -107, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "cmH2O@4°C", "UNITNAMEPARAM", "cmH2O@4°C", connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                ' This factor is exactly ten times that of cmH2O@60°F below (102.072522252049
                ' against 10.2072522252049), as a unit one tenth the size requires. This gives a
                ' quick check on the constants.
                .Append(" VALUES(-108, -2, 1, ?, ?, -21, 102.072522252049, 0, -108, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "mmH2O@60°F", "UNITNAMEPARAM", "mmH2O@60°F", connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-109, -2, 1, ?, ?, -21, 10.2072522252049, 0, -109, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "cmH2O@60°F", "UNITNAMEPARAM", "cmH2O@60°F", connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-110, -2, 1, ?, ?, -21, 0.334883603189137, 0, -110, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "ftH2O@60°F", "UNITNAMEPARAM", "ftH2O@60°F", connection, transaction)

            With sqlText
                .Length = 0
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-111, -2, 1, ?, ?, -21, 10.2155419328248, 0, -111, 0)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "SIUNITPARAM", "cmH2O@68°F", "UNITNAMEPARAM", "cmH2O@68°F", connection, transaction)

            ' Closes the MEASUNIT bracket opened before the mass units. Every explicit-code
            ' MEASUNIT insert must come before this call.
            SystemCodeGenerationSetting("MEASUNIT", True, connection, transaction)

            ' Existing formulas get ISSWITCHFORMULA values as follows: -200 → 7, -201 → 1, -202 →
            ' 3, -203 → 1. The two new formulas below use 4 with USAGECODE 5.
            ExecuteConversionSentence("UPDATE FORMULA SET ISSWITCHFORMULA = 1 WHERE CODE = -201 OR CODE = -203", connection, transaction)
            ExecuteConversionSentence("UPDATE FORMULA SET ISSWITCHFORMULA = 7 WHERE CODE = -200", connection, transaction)
            ExecuteConversionSentence("UPDATE FORMULA SET ISSWITCHFORMULA = 3 WHERE CODE = -202", connection, transaction)

            text = uiText.GetUniversalText("DBconv_Formula_ofload", "% of load")
            With sqlText
                .Length = 0
                .Append("INSERT INTO FORMULA(CODE, USAGECODE, ISSWITCHFORMULA, VALUE, REMOVED) ")
                .Append(" VALUES(-204, 5, 4, ?, 0)")
            End With
            ' Formula -204 takes its text from uiText, bound through the single ? marker.
            ExecuteConversionSentenceWithParameter(sqlText.ToString, "VALUEPARAM", text, connection, transaction)

            text = uiText.GetUniversalText("DBconv_Formula_ofaccuracyclasslimit", "% of accuracy class limit")
            With sqlText
                .Length = 0
                .Append("INSERT INTO FORMULA(CODE, USAGECODE, ISSWITCHFORMULA, VALUE, REMOVED) ")
                .Append(" VALUES(-205, 5, 4, ?, 0)")
            End With
            ExecuteConversionSentenceWithParameter(sqlText.ToString, "VALUEPARAM", text, connection, transaction)
            'Namngivningsbegränsning av person grupper borttagen
            ExecuteConversionSentence("UPDATE PERSONGROUP SET NAME =  REPLACE(NAME,',',';')", connection, transaction)

            'Filters as new object
            text = uiText.GetUniversalText("dbConv_Filter_maintain", "Filter - maintain")
            ' Two fixed action rows, -11400 and -11410, are added with VIEWONLY 0 and SECURITY 1.
            ' Their names come from uiText.
            ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY) VALUES(-11400, ?, 0,1)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("dbConv_Filter_SQL_Editor", "Filter - SQL Editor")
            ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY) VALUES(-11410, ?, 0,1)", "VALUEPARAM", text, connection, transaction)

            'Avrundningsfrihet vid resolution: Change to Double
            If IsOracle Then
                ' REQUIREDRESOLUTION becomes float in both tables before the POWER updates below,
                ' so the fractional results those updates write can be stored. Oracle uses MODIFY;
                ' SQL Server uses ALTER COLUMN with the full type.
                ExecuteConversionSentence("ALTER TABLE ENTITY MODIFY REQUIREDRESOLUTION float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY MODIFY REQUIREDRESOLUTION float(53)", connection, transaction)
            Else '-- mssql
                ExecuteConversionSentence("ALTER TABLE ENTITY ALTER COLUMN REQUIREDRESOLUTION float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ALTER COLUMN REQUIREDRESOLUTION float", connection, transaction)
            End If


            text = uiText.GetUniversalText("DBconv_EccUncert_NotIncluded", "Not Included")
            ' Eccentricity uncertainty codes -1, -2 and -4 are seeded. The weighing procedure
            ' further down uses -2. These inserts are outside any Try.
            ExecuteConversionSentenceWithParameter("INSERT INTO ECCENTRICITYUNCERTAINTY(CODE,VALUE,REMOVED) VALUES(-1,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_EccUncert_FullValue", "Included by Full Value")
            ExecuteConversionSentenceWithParameter("INSERT INTO ECCENTRICITYUNCERTAINTY(CODE,VALUE,REMOVED) VALUES(-2,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_EccUncert_HalfValue", "Included by Half Value")
            ExecuteConversionSentenceWithParameter("INSERT INTO ECCENTRICITYUNCERTAINTY(CODE,VALUE,REMOVED) VALUES(-4,?,0)", "VALUEPARAM", text, connection, transaction)

            ' Turns a stored count of decimals into a step size: 2 becomes 10^-2 = 0.01, 0 becomes
            ' 1, and 3 becomes 0.001. Rows with NULL are skipped by the WHERE. In SQL Server,
            ' POWER returns the type of its first argument, so a plain integer 10 would give 0 for
            ' every negative exponent. The decimal literal keeps results such as 0.01.
            ExecuteConversionSentence("UPDATE ENTITY SET REQUIREDRESOLUTION = " & _
                "POWER(10.0000000000,-REQUIREDRESOLUTION) WHERE (NOT (REQUIREDRESOLUTION IS NULL))", connection, transaction)
            ' The same conversion for ENTITYHISTORY. Running it twice would convert already
            ' converted values again, for example 0.01 into 10^-0.01, about 0.977.
            ExecuteConversionSentence("UPDATE ENTITYHISTORY SET REQUIREDRESOLUTION = " & _
                "POWER(10.0000000000,-REQUIREDRESOLUTION) WHERE (NOT (REQUIREDRESOLUTION IS NULL))", connection, transaction)

            text = uiText.GetUniversalText("DBconv_ScaleMass_Conventional", "Conventional Mass")
            ' Scale mass codes -1 and -2 are seeded; the weighing procedure references -1.
            ExecuteConversionSentenceWithParameter("INSERT INTO SCALEMASS(CODE,VALUE,REMOVED) VALUES(-1,?,0)", "VALUEPARAM", text, connection, transaction)
            text = uiText.GetUniversalText("DBconv_ScaleMass_Nominal", "Nominal Mass")
            ExecuteConversionSentenceWithParameter("INSERT INTO SCALEMASS(CODE,VALUE,REMOVED) VALUES(-2,?,0)", "VALUEPARAM", text, connection, transaction)

            ' Rows are copied into entityResolutions so the reader can be closed before any UPDATE
            ' is sent through the same connection and transaction.
            Dim reader As System.Data.IDataReader
            reader = Nothing
            Dim entityResolutions As New ArrayList
            ' OleDb requires a command run on a connection with a pending transaction to have that
            ' transaction set, so both properties are assigned before ExecuteReader.
            cmdSelectEntityHistoryResolution.Connection = connection
            cmdSelectEntityHistoryResolution.Transaction = transaction

            ' SingleResult asks the provider for the first result set only. The read runs after
            ' the POWER updates in the same transaction, so any REQUIREDRESOLUTION it reads from
            ' ENTITY or ENTITYHISTORY is already the converted step size.
            reader = cmdSelectEntityHistoryResolution.ExecuteReader(CommandBehavior.SingleResult)

            Dim oldReq As EntityResolution
            Try
                While reader.Read
                    With reader
                        oldReq = New EntityResolution
                        oldReq.repeatCode = CType(reader.Item("CODE"), Integer)
                        ' Each step is divided by Math.Sqrt(12), about 3.4641; for example, 0.01
                        ' becomes about 0.0028868. A DBNull in CODE or REQUIREDRESOLUTION makes
                        ' CType throw. This loop has only a Finally, so the reader is still
                        ' closed, and the exception then reaches the outer Catch and is rethrown.
                        oldReq.RequiredResolution = CType(reader.Item("REQUIREDRESOLUTION"), Double) / Math.Sqrt(12)
                        entityResolutions.Add(oldReq)
                    End With
                End While
            Finally
                ' Closing in Finally frees the connection for the updates below even when reading
                ' fails.
                reader.Close()
            End Try

            ' Each collected value updates every REGULARRESULTPOINT row whose REPEATCODE equals
            ' the CODE that was read. Each update has its own empty Catch, so one failing
            ' statement does not stop the rest. An empty list simply skips the loop.
            For Each oldReq In entityResolutions
                Try
                    sqlText.Length = 0
                    With sqlText
                        .Append("UPDATE REGULARRESULTPOINT SET RESOLUTIONUNCERTAINTY = ")
                        ' The format writes up to fourteen decimals without exponent notation. The
                        ' Replace turns a comma decimal separator into the dot SQL expects. For
                        ' example, 0.0028867513459481 is written as 0.00288675134595; in a comma
                        ' culture it first reads 0,00288675134595. Values below 0.000000000000005
                        ' are written as 0.
                        .Append(Replace(Format(oldReq.RequiredResolution, "0.##############"), ",", "."))
                        .Append(" WHERE REPEATCODE = ")
                        .Append(oldReq.repeatCode)
                    End With
                    ExecuteConversionSentence(sqlText.ToString, connection, transaction)
                Catch ex As Exception
                End Try
            Next

            '----------------------------------------------------------------------------------------
            'Add WeighingInstrument as EquipmentType

            SystemCodeGenerationSetting("FUNC", False, connection, transaction)
            ' Function -41 must be inserted first, because FUNCSCALE, CALPROCEDURE, ENTITY and
            ' CALPOINT rows below all reference it. Name and abbreviation are bound by position in
            ' that order.
            Dim funcName, funcAbbr As String
            funcName = uiText.GetUniversalText("DBconv_FuncType_WeighingInstrument", "Weighing Instrument")
            funcAbbr = uiText.GetUniversalText("DBconv_FuncAbbr_wi", "wi")
            With sqlText
                .Length = 0
                .Append("INSERT INTO FUNC (FUNCCODE, CHANNELNUMBER, NAME, ABBREVIATION, STATUS, EVENTCLASSCODE, ")
                .Append("TRANSFCODE, OUTPUTERR, REPEATABILITYFORMULACODE) ")
                .Append("VALUES(-41, 1, ?, ?, 0, 3, 2, 1, 11)")
            End With
            ExecuteConversionSentenceWith2Parameters(sqlText.ToString, _
                "NAMEPARAM", funcName, "ABBREVIATIONPARAM", funcAbbr, connection, transaction)
            SystemCodeGenerationSetting("FUNC", True, connection, transaction)

            SystemCodeGenerationSetting("FUNCSCALE", False, connection, transaction)
            ' The single scale row for function -41 sets only the first verification and actual
            ' divisions to 0.01, with SCALEDIVISION 1; the other division columns stay NULL. Its
            ' CODE also equals -41.
            ExecuteConversionSentence("INSERT INTO FUNCSCALE (CODE, FUNCCODE, VERIFICATIONSCALEDIVISION1, ACTUALSCALEDIVISION1, SCALEDIVISION) " & _
                "VALUES(-41, -41, 0.01, 0.01, 1)", connection, transaction)
            SystemCodeGenerationSetting("FUNCSCALE", True, connection, transaction)


            'Add Procedure
            SystemCodeGenerationSetting("CALPROCEDURE", False, connection, transaction)

            Dim procName As String
            ' The procedure name is looked up from uiText and bound to the only ? marker in the
            ' insert below.
            procName = uiText.GetUniversalText("DBconv_CalProcedure_WeighingInstrument", "Procedure for Weighing Instrument")

            ' The 37 columns and 37 values line up one to one, with NAME taking the ? marker. Read
            ' by position, the scale fields are: reject-if-error 1 to 3 = 0.005, 0.01, 0.015;
            ' resolution 3; service error 0; error ranges 0, 50, 200; hysteresis included 1;
            ' minimum weight limit 0.001. They end with accuracy class 2, scale mass -1,
            ' eccentricity -2, no-load 4 and no-load resolution 2. Because of the foreign keys,
            ' all those lookup rows must be seeded before this insert.
            ExecuteConversionSentenceWithParameter("INSERT INTO CALPROCEDURE (CODE, FUNCCODE, NAME, ISACTIVE, CLASSIFICATION, QUALITY, " & _
                "ENVIRONMENT, DUEDATEMODECODE, STARTDATEMODECODE, INTERVALMODECODE, ERRORTYPECODE, SUPERPOSMETHODCODE, " & _
                "INTERVAL, INTERVALUNITCODE, FIELDCAL, ACCEPTANCECODE, ADVANCEMENTCODE, SCALABILITYCODE, POINTSCALECODE, " & _
                "OUTPUTPOINTS, ASFOUNDCNT, ASLEFTCNT, SCALEREJECTIFERROR1, SCALEREJECTIFERROR2, SCALEREJECTIFERROR3, " & _
                "SCALEREJECTIFERRORRESOLUTION, SCALESERVICEERROR, SCALEERRORRANGE1, SCALEERRORRANGE2, SCALEERRORRANGE3, " & _
                "HYSTERESISUNCERTAINTYINCLUDED, SCAMINIMUMWEIGHTUNCERTLIMIT, SCALEACCURACYCLASSCODE, SCALEMASSCODE, " & _
                "ECCENTRICITYUNCERTAINTYCODE, UNCERTATNOLOADPOINTCODE, NOLOADRESOLUNCERTCODE) VALUES (-41, -41, ?, " & _
                "1, '', 1, 0, 8, 2, 1, -200, 1, 12, -52, 1, -2, -1, -2, -1, 0, 1, 1, 0.005, 0.01, 0.015, 3, 0, 0, 50, 200, 1, " & _
                "0.001, 2, -1, -2, 4, 2)", _
                "NAMEPARAM", procName, connection, transaction)

            SystemCodeGenerationSetting("CALPROCEDURE", True, connection, transaction)

            'Add Entities
            SystemCodeGenerationSetting("ENTITY", False, connection, transaction)
            ' Two entities for function -41, with roles 1 and 2 and categories -1 and -4. Both use
            ' quantity -15, range 0 to 100 in unit -144 (the kilogram row), and DIOMCODE -4, which
            ' is set digital further down. The quantity and unit rows are inserted earlier in this
            ' method.
            ExecuteConversionSentence("INSERT INTO ENTITY (CODE, FUNCCODE, ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, " & _
                "RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE) VALUES(-50, -41, 1, -1, -15, 0, 100, -144, -4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO ENTITY (CODE, FUNCCODE, ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, " & _
                "RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE) VALUES(-51, -41, 2, -4, -15, 0, 100, -144, -4)", connection, transaction)
            SystemCodeGenerationSetting("ENTITY", True, connection, transaction)


            'Insert Procedure points
            SystemCodeGenerationSetting("CALPOINT", False, connection, transaction)
            ' Twenty-nine points for procedure -41, grouped by REPEATTYPECODE. Codes -350 to -358
            ' are type 1 and run 0, 0.25, 0.5, 0.75, 1 and back down to 0. Codes -359 to -363 are
            ' five type 2 points at 0.3. Codes -364 to -368 are five type 3 points at 0.5. Codes
            ' -369 to -378 are ten type 4 points at 0.001.
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-350, -41, 0, 2, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-351, -41, 0.25, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-352, -41, 0.5, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-353, -41, 0.75, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-354, -41, 1, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-355, -41, 0.75, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-356, -41, 0.5, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-357, -41, 0.25, 4, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-358, -41, 0, 2, 1, 0, 0, 1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-359, -41, 0.3, 5, 1, 0, 0, 2)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-360, -41, 0.3, 5, 1, 0, 0, 2)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-361, -41, 0.3, 5, 1, 0, 0, 2)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-362, -41, 0.3, 5, 1, 0, 0, 2)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-363, -41, 0.3, 5, 1, 0, 0, 2)", connection, transaction)
            ' The repeatability group starts here: five identical points at 0.5 with
            ' REPEATTYPECODE 3.
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-364, -41, 0.5, 5, 1, 0, 0, 3)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-365, -41, 0.5, 5, 1, 0, 0, 3)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-366, -41, 0.5, 5, 1, 0, 0, 3)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-367, -41, 0.5, 5, 1, 0, 0, 3)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-368, -41, 0.5, 5, 1, 0, 0, 3)", connection, transaction)
            ' The minimum weight group: ten identical points at 0.001 with REPEATTYPECODE 4 and
            ' POINTRESOLUTION 7.
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-369, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-370, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-371, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-372, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-373, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-374, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-375, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-376, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-377, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO CALPOINT (CODE, CALPROCCODE, POINTVALUE, POINTRESOLUTION, ECALCULATE, MAXDEV, " & _
                "STABILITY, REPEATTYPECODE) VALUES(-378, -41, 0.001, 7, 1, 0, 0, 4)", connection, transaction)
            ' Closes the CALPOINT bracket. Any extra seeded point with an explicit code must be
            ' inserted before this call.
            SystemCodeGenerationSetting("CALPOINT", True, connection, transaction)

            'Smärre fix.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE (FIELDNAME = 'SAVESOURCECODE')", connection, transaction)
            ' The rows added here name the code columns introduced by this version: five in
            ' CALPROCEDURE, the same five in CALPROCEDUREHISTORY, and three in SCALEWEIGHT.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDURE', 'ECCENTRICITYUNCERTAINTYCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDURE', 'UNCERTATNOLOADPOINTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDURE', 'NOLOADRESOLUNCERTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDURE', 'SCALEACCURACYCLASSCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDURE', 'SCALEMASSCODE')", connection, transaction)

            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDUREHISTORY', 'ECCENTRICITYUNCERTAINTYCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDUREHISTORY', 'UNCERTATNOLOADPOINTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDUREHISTORY', 'NOLOADRESOLUNCERTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDUREHISTORY', 'SCALEACCURACYCLASSCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('CALPROCEDUREHISTORY', 'SCALEMASSCODE')", connection, transaction)

            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('SCALEWEIGHT', 'SCALERESULTPOINTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('SCALEWEIGHT', 'WEIGHTCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('SCALEWEIGHT', 'WEIGHTSETCODE')", connection, transaction)

            'UPDATE DIOMETHOD ISDIGITAL
            ExecuteConversionSentence("UPDATE DIOMETHOD SET ISDIGITAL = 0", connection, transaction)
            ' The blanket reset to 0 must run before these inserts and the -4 update, or it would
            ' overwrite their ISDIGITAL value of 1. After this block, -12, -13, -14 and -4 are the
            ' only methods with ISDIGITAL 1.
            ExecuteConversionSentence("INSERT INTO DIOMETHOD (CODE, VALUE, ISINPUT, ISOUTPUT, ISDIGITAL, REMOVED) VALUES(-12, 'HART', 0, 0, 1, 0)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO DIOMETHOD (CODE, VALUE, ISINPUT, ISOUTPUT, ISDIGITAL, REMOVED) VALUES(-13, 'FOUNDATION H1', 0, 0, 1, 0)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO DIOMETHOD (CODE, VALUE, ISINPUT, ISOUTPUT, ISDIGITAL, REMOVED) VALUES(-14, 'PROFIBUS PA', 0, 0, 1, 0)", connection, transaction)
            ExecuteConversionSentence("UPDATE DIOMETHOD SET ISDIGITAL = 1 WHERE CODE = -4", connection, transaction)
            ' Entity and entity history rows in category -2 move to method -12. The row for -12 is
            ' inserted just above, so that insert has to come first.
            ExecuteConversionSentence("UPDATE ENTITY SET DIOMCODE = -12 WHERE CATEGORYCODE = -2", connection, transaction)
            ExecuteConversionSentence("UPDATE ENTITYHISTORY SET DIOMCODE = -12 WHERE CATEGORYCODE = -2", connection, transaction)

            ' Gives every INFO row 0 in the three DBLOCK columns added earlier, instead of NULL.
            ExecuteConversionSentence("UPDATE INFO SET DBLOCKRESULT =0, DBLOCKFUNCTION = 0, DBLOCKPROCEDURE = 0", connection, transaction)

            'Nya pressure modules
            'Övre mätområde för ett EXT200mC-s är -20...20 mBar, och kompenserat för miljötemperaturen enligt kompensationsfomeln
            SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
            ' EXTERNAL is a reserved word in SQL Server, so that branch brackets the column name;
            ' Oracle takes it as is. The rest of each module model statement is shared.
            Dim insStart As String
            If IsOracle Then
                insStart = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,EXTERNAL,MANUFCODE,REMOVED) " & _
                 " VALUES("
            Else
                insStart = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,[EXTERNAL],MANUFCODE,REMOVED) " & _
                 " VALUES("
            End If

            With sqlText
                .Length = 0
                .Append(insStart)
                ' Each module model row holds code, model, description, communication name, type
                ' code 256, EXTERNAL 1, manufacturer code 1 and REMOVED 0. The codes -920 to -923
                ' are referenced by the calls below.
                .Append("-920,'EXT200mC-s','EXT200mC-s External Pressure Module','EXT200mC-s',256,1,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(sqlText.ToString, connection, transaction)

            With sqlText
                .Length = 0
                .Append(insStart)
                .Append("-921,'EXT2C-s','EXT2C-s External Pressure Module','EXT2C-s',256,1,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(sqlText.ToString, connection, transaction)

            With sqlText
                .Length = 0
                .Append(insStart)
                .Append("-922,'EXT20C-s','EXT20C-s External Pressure Module','EXT20C-s',256,1,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(sqlText.ToString, connection, transaction)

            With sqlText
                .Length = 0
                .Append(insStart)
                .Append("-923,'EXT160-s','EXT160-s External Pressure Module','EXT160-s',256,1,1,0")
                .Append(")")
            End With
            ExecuteConversionSentence(sqlText.ToString, connection, transaction)

            ' Closes the MODULEMODEL bracket. The four models must exist before the link and range
            ' calls that follow.
            SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

            ' Sixteen calls link each new module model (-920 to -923) with the codes -50, -70, -80
            ' and -900. Each string carries the pair in that order, separated by a comma.
            Insert_CALMODMODEL("-50,-920", connection, transaction)
            Insert_CALMODMODEL("-70,-920", connection, transaction)
            Insert_CALMODMODEL("-80,-920", connection, transaction)
            Insert_CALMODMODEL("-900,-920", connection, transaction)

            Insert_CALMODMODEL("-50,-921", connection, transaction)
            Insert_CALMODMODEL("-70,-921", connection, transaction)
            Insert_CALMODMODEL("-80,-921", connection, transaction)
            Insert_CALMODMODEL("-900,-921", connection, transaction)

            Insert_CALMODMODEL("-50,-922", connection, transaction)
            Insert_CALMODMODEL("-70,-922", connection, transaction)
            Insert_CALMODMODEL("-80,-922", connection, transaction)
            Insert_CALMODMODEL("-900,-922", connection, transaction)

            Insert_CALMODMODEL("-50,-923", connection, transaction)
            Insert_CALMODMODEL("-70,-923", connection, transaction)
            Insert_CALMODMODEL("-80,-923", connection, transaction)
            Insert_CALMODMODEL("-900,-923", connection, transaction)

            ' Each new module gets two range rows, and each call passes a 26-field list with one ?
            ' marker plus a name ending in /g or /abs. The /abs row differs from its /g twin in
            ' three ways. Field nine is 4 instead of 1. Fields six and seven are shifted by 100,
            ' so -20 and 20 become 80 and 120. Field twenty-one is raised by 0.05, so 0.01 becomes
            ' 0.06.
            StdRangeAdd("-920,-50,?,-2,-1,-20,20,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.01,2,0.05,2,1,0",       "EXT200mC-s/g", connection, transaction)
            StdRangeAdd("-920,-50,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.06,3,0.05,2,1,0",       "EXT200mC-s/abs", connection, transaction)
            ' For modules -921 to -923, fields twenty-three and twenty-four are NULL, where module
            ' -920 has 0.05 and 2. The same +100 and +0.05 offsets hold between each /g and /abs
            ' pair; for example, -100..200 becomes 0..300.
            StdRangeAdd("-921,-50,?,-2,-1,-100,200,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0",  "EXT2C-s/g", connection, transaction)
            StdRangeAdd("-921,-50,?,-2,-1,0,300,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.15,2,NULL,NULL,1,0",    "EXT2C-s/abs", connection, transaction)
            StdRangeAdd("-922,-50,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0",  "EXT20C-s/g", connection, transaction)
            StdRangeAdd("-922,-50,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1.05,2,NULL,NULL,1,0",  "EXT20C-s/abs", connection, transaction)
            StdRangeAdd("-923,-50,?,-2,-1,0,16000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8,0,NULL,NULL,1,0",    "EXT160-s/g", connection, transaction)
            StdRangeAdd("-923,-50,?,-2,-1,100,16100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8.05,2,NULL,NULL,1,0", "EXT160-s/abs", connection, transaction)


            Try
                ' QUERYCRITERIA is dropped before QUERY. Both share one Try, so a failure in the
                ' first drop skips the second, and neither failure stops the conversion.
                ExecuteConversionSentence("DROP TABLE QUERYCRITERIA", connection, transaction)
                ExecuteConversionSentence("DROP TABLE QUERY", connection, transaction)
            Catch ex As Exception
            End Try
            ' Reached only when every step above succeeded; any escaped exception skips this call
            ' through the outer Catch.
            _updateProgressBar.Invoke(15)

        Catch ex As Exception
            ' Throw without an argument rethrows the caught exception with its original stack
            ' trace.
            Throw
        End Try

    End Sub

End Class
