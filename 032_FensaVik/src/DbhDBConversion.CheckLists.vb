' Upgrades an existing database to schema version 1.29 by running one long, ordered series of DDL
' and seed statements on the connection and transaction the caller passes in.
' ValleRo.Helpers.IsOracle selects Oracle syntax (VARCHAR2, NUMBER, sequences with BEFORE INSERT
' triggers) or SQL Server syntax (nvarchar, int, IDENTITY) for the schema changes; the seed data
' afterwards is shared by both. The method adds checklist and work-order columns, creates the
' checklist definition, history and result tables, then seeds lookups, a checklist quantity and
' unit, and three checklist procedures with groups and items. Later statements rely on tables,
' columns and rows made earlier, so their order matters.
Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Database converison - version specific methods"

#Region "Version 1.29"
    ''' <summary>
    ''' Database conversion to version 1.29
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <param name="transaction"></param>
    ''' <remarks></remarks>
    Private Sub ConvertToVersion_1_29(connection As OleDb.OleDbConnection,
                                      transaction As OleDb.OleDbTransaction)
        ' One StringBuilder is reused for every multi-part statement. Each use starts with Length
        ' = 0 to empty it. If that reset were dropped, the text of the previous statement would
        ' stay at the front and the two would be sent to the database as one invalid command.
        Dim SqlSentence As New System.Text.StringBuilder

        ' The progress callback receives absolute positions, not increments. This method reports
        ' 62 before any change, then 65 after the status lookups, quantity and work-order columns,
        ' and 70 once the work-order foreign key exists. Any new position added here has to stay
        ' inside that rising sequence.
        _updateProgressBar.Invoke(62)
        ' The Catch block below only rethrows. A failing statement therefore stops the whole
        ' conversion at that point, none of the later statements run, and the exception reaches
        ' the caller unchanged, stack trace included. What happens to the transaction after that
        ' is up to the caller.
        Try
            ' Only the schema steps differ by dialect; everything after End If is shared. Both
            ' branches must therefore produce the same tables, column names and key relations, or
            ' the shared inserts further down will fail on one of the two databases.
            If ValleRo.Helpers.IsOracle = True Then
                ' The description column goes on both the live procedure table and its history
                ' table so that the two keep matching column sets. On Oracle the 1000 CHAR length
                ' counts characters rather than bytes, which matches the character-based
                ' nvarchar(1000) in the SQL Server branch.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CHECKLISTDESCRIPTION varchar2(1000 CHAR)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CHECKLISTDESCRIPTION varchar2(1000 CHAR)", connection, transaction)

                ' A REQUIRERESULTNOTE column is added to both procedure tables. A lookup table
                ' with the same name is created a few steps below, but no foreign key between the
                ' column and that table is declared anywhere in this method.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD REQUIRERESULTNOTE NUMBER(10)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD REQUIRERESULTNOTE NUMBER(10)", connection, transaction)


                ' CHECKSTATUS is a plain lookup table. It gets no sequence and no trigger, so the
                ' codes 0 to 4 seeded later come straight from the INSERT text. That is also why
                ' those inserts are not wrapped in SystemCodeGenerationSetting calls, unlike the
                ' seeded rows of the generated-key tables.
                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKSTATUS (CODE NUMBER(10), VALUE varchar2(64 CHAR), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_CHECKSTATUS PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' REQUIRERESULTNOTE has the same shape as CHECKSTATUS: a code, a text value
                    ' and a REMOVED flag stored in NUMBER(3). It also has no key generation, so
                    ' its seed codes are taken as written.
                    .Append("CREATE TABLE REQUIRERESULTNOTE (CODE NUMBER(10), VALUE varchar2(64 CHAR), REMOVED NUMBER(3), ")
                    .Append("CONSTRAINT PK_REQUIRERESULTNOTE PRIMARY KEY(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' Each checklist group belongs to one calibration procedure through PROCCODE.
                    ' CALPROCEDURE must therefore already exist before this statement runs.
                    ' GROUPORDERINDEX sets the order of the groups within a procedure, and the
                    ' seed rows below give each procedure the values 0, 1 and 2.
                    .Append("CREATE TABLE CHECKLISTGROUP (CODE NUMBER(10), PROCCODE NUMBER(10), ")
                    .Append("GROUPORDERINDEX NUMBER(10), GROUPNAME varchar2(50 CHAR), ")
                    .Append("CONSTRAINT PK_CHECKLISTGROUP PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_CALPROC_CHKLSTGRP FOREIGN KEY(PROCCODE) REFERENCES CALPROCEDURE(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' The sequence counts upward from 1, while every seeded row in this method
                    ' uses a negative CODE. Generated keys and seeded keys therefore never
                    ' collide. Because of CACHE 20 NOORDER, generated values can skip numbers, for
                    ' example after an instance restart, so nothing may assume the codes are
                    ' contiguous.
                    .Append("CREATE SEQUENCE S_CHECKLISTGROUP INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' The trigger writes the sequence value into :new.CODE on every insert,
                    ' whatever CODE the INSERT supplied. An explicit negative code in a seed
                    ' insert would be replaced unless key generation is switched off first. The
                    ' sequence name used in the trigger body must match the sequence created just
                    ' above.
                    .Append("CREATE TRIGGER CHECKLISTGROUP BEFORE ")
                    .Append("INSERT ON CHECKLISTGROUP ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTGROUP.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' CHECKLISTITEM is created after CHECKLISTGROUP because its foreign key points
                    ' at that table. ID holds a short label such as A1, DESCRIPTION holds the
                    ' check text, and ITEMINDEX orders the items inside their group.
                    .Append("CREATE TABLE CHECKLISTITEM (CODE NUMBER(10), CHECKLISTGROUPCODE NUMBER(10), ")
                    .Append("ITEMINDEX NUMBER(10), ID varchar2(50 CHAR), DESCRIPTION varchar2(1000 CHAR), ")
                    .Append("CONSTRAINT PK_CHECKLISTITEM PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_CHKLISTGRP_CHKLISTITEM FOREIGN KEY(CHECKLISTGROUPCODE) REFERENCES CHECKLISTGROUP(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE SEQUENCE S_CHECKLISTITEM INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TRIGGER CHECKLISTITEM BEFORE ")
                    .Append("INSERT ON CHECKLISTITEM ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTITEM.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' The history copy of a group is attached to EVENTHISTORY through EVENTCODE
                    ' rather than to a procedure, so this table has no PROCCODE column.
                    ' EVENTHISTORY, with EVENTCODE as a key column, must already exist for the
                    ' foreign key to be created.
                    .Append("CREATE TABLE CHECKLISTGROUPHISTORY (CODE NUMBER(10), ")
                    .Append("EVENTCODE NUMBER(10), ")
                    .Append("GROUPORDERINDEX NUMBER(10), GROUPNAME varchar2(50 CHAR), ")
                    .Append("CONSTRAINT PK_CHKLISTGRPHIST PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_EVENTHIST_CHKLISTGRPHIST FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE SEQUENCE S_CHECKLISTGROUPHISTORY INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TRIGGER CHECKLISTGROUPHISTORY BEFORE ")
                    .Append("INSERT ON CHECKLISTGROUPHISTORY ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTGROUPHISTORY.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' Item history points at group history, mirroring the way CHECKLISTITEM points
                    ' at CHECKLISTGROUP. GROUPORDERINDEX, ITEMINDEX and the text columns keep the
                    ' same types as in the live tables, so rows can be copied across without
                    ' conversion.
                    .Append("CREATE TABLE CHECKLISTITEMHISTORY (CODE NUMBER(10), CHECKLISTGROUPHISTORYCODE NUMBER(10), ")
                    .Append("ITEMINDEX NUMBER(10), ID varchar2(50 CHAR), DESCRIPTION varchar2(1000 CHAR), ")
                    .Append("CONSTRAINT PK_CHECKLISTITEMHIST PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_CHKLTGRPHST_CHKLTITEMHST FOREIGN KEY(CHECKLISTGROUPHISTORYCODE) REFERENCES CHECKLISTGROUPHISTORY(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' This sequence, and the trigger below, are named with the shortened form HIST
                    ' instead of the full table name. Anything that refers to them by name, such
                    ' as the trigger body on the line with nextval, must use this exact spelling.
                    .Append("CREATE SEQUENCE S_CHECKLISTITEMHIST INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TRIGGER CHECKLISTITEMHIST BEFORE ")
                    .Append("INSERT ON CHECKLISTITEMHISTORY ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTITEMHIST.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' Result groups belong to one repeat in CALREPEATHISTORY through REPEATCODE.
                    ' CALREPEATHISTORY must already exist with CODE as a key column when this
                    ' table is created.
                    .Append("CREATE TABLE CHECKLISTGROUPRESULT (CODE NUMBER(10), ")
                    .Append("REPEATCODE NUMBER(10), ")
                    .Append("GROUPORDERINDEX NUMBER(10), GROUPNAME varchar2(50 CHAR), ")
                    .Append("CONSTRAINT PK_CHKLISTGRPRES PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_CALREPHIST_CHKLISTGRPRES FOREIGN KEY(REPEATCODE) REFERENCES CALREPEATHISTORY(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE SEQUENCE S_CHECKLISTGROUPRESULT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TRIGGER CHECKLISTGROUPRESULT BEFORE ")
                    .Append("INSERT ON CHECKLISTGROUPRESULT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTGROUPRESULT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' A result item records a STATUSCODE and a free-text NOTE alongside a copy of
                    ' the ID and description. The foreign key to CHECKSTATUS is why that table was
                    ' created first in this branch. Every status written later must be one of the
                    ' codes seeded into CHECKSTATUS below.
                    .Append("CREATE TABLE CHECKLISTITEMRESULT (CODE NUMBER(10), CHECKLISTGROUPRESULTCODE NUMBER(10), ")
                    .Append("ITEMINDEX NUMBER(10), ID varchar2(50 CHAR), STATUSCODE NUMBER(10), DESCRIPTION varchar2(1000 CHAR), NOTE varchar2(1000 CHAR), ")
                    .Append("CONSTRAINT PK_CHKLISTITEMRES PRIMARY KEY(CODE), ")
                    .Append("CONSTRAINT FK_CHKLISTGRPRES_CHKLIRES FOREIGN KEY(CHECKLISTGROUPRESULTCODE) REFERENCES CHECKLISTGROUPRESULT(CODE), ")
                    .Append("CONSTRAINT FK_CHKLTGRPRES_CHKLIRESSTAT FOREIGN KEY(STATUSCODE) REFERENCES CHECKSTATUS(CODE))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE SEQUENCE S_CHECKLISTITEMRESULT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TRIGGER CHECKLISTITEMRESULT BEFORE ")
                    .Append("INSERT ON CHECKLISTITEMRESULT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_CHECKLISTITEMRESULT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)
            Else
                ' SQL Server branch: the same columns as the Oracle branch, using nvarchar for
                ' text and int for numbers.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CHECKLISTDESCRIPTION nvarchar(1000)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CHECKLISTDESCRIPTION nvarchar(1000)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD REQUIRERESULTNOTE int", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD REQUIRERESULTNOTE int", connection, transaction)

                SqlSentence.Length = 0
                ' On SQL Server the CHECKSTATUS key is a plain int with no IDENTITY, matching the
                ' Oracle version that has no sequence. REMOVED uses tinyint here where Oracle uses
                ' NUMBER(3).
                SqlSentence.Append("CREATE TABLE CHECKSTATUS (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                SqlSentence.Append("CREATE TABLE REQUIRERESULTNOTE (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    ' IDENTITY(1,1) takes the place of the Oracle sequence and trigger and also
                    ' starts at 1. On SQL Server an INSERT that names an IDENTITY column is
                    ' rejected unless identity insert is enabled for that table, which is why the
                    ' seeded inserts below are bracketed.
                    .Append("CREATE TABLE CHECKLISTGROUP (CODE int IDENTITY(1,1) PRIMARY KEY, PROCCODE int ")
                    .Append("CONSTRAINT FK_CALPROCEDURE_CHECKLISTGROUP FOREIGN KEY REFERENCES CALPROCEDURE(CODE) NOT FOR REPLICATION, ")
                    .Append("GROUPORDERINDEX int, GROUPNAME nvarchar(50))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKLISTITEM (CODE int IDENTITY(1,1) PRIMARY KEY, CHECKLISTGROUPCODE int ")
                    .Append("CONSTRAINT FK_CHECKLISTGROUP_CHECKLISTITEM FOREIGN KEY REFERENCES CHECKLISTGROUP(CODE) NOT FOR REPLICATION, ")
                    .Append("ITEMINDEX int, ID nvarchar(50), DESCRIPTION nvarchar(1000))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKLISTGROUPHISTORY (CODE int IDENTITY(1,1) PRIMARY KEY, ")
                    ' The foreign key is declared inline on the column. NOT FOR REPLICATION leaves
                    ' it unchecked for replication agents, and the Oracle branch has no
                    ' counterpart to it.
                    .Append("EVENTCODE int CONSTRAINT FK_EVENTHISTORY_CHECKLISTGROUPHISTORY FOREIGN KEY REFERENCES EVENTHISTORY(EVENTCODE) NOT FOR REPLICATION, ")
                    .Append("GROUPORDERINDEX int, GROUPNAME nvarchar(50))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKLISTITEMHISTORY (CODE int IDENTITY(1,1) PRIMARY KEY, CHECKLISTGROUPHISTORYCODE int ")
                    .Append("CONSTRAINT FK_CHKLISTGRPHIST_CHKLISTITEMHIST FOREIGN KEY REFERENCES CHECKLISTGROUPHISTORY(CODE) NOT FOR REPLICATION, ")
                    .Append("ITEMINDEX int, ID nvarchar(50), DESCRIPTION nvarchar(1000))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKLISTGROUPRESULT (CODE int IDENTITY(1,1) PRIMARY KEY, ")
                    .Append("REPEATCODE int CONSTRAINT FK_CALREPEATHISTORY_CHECKLISTGROUPRESULT FOREIGN KEY REFERENCES CALREPEATHISTORY(CODE) NOT FOR REPLICATION, ")
                    .Append("GROUPORDERINDEX int, GROUPNAME nvarchar(50))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

                SqlSentence.Length = 0
                With SqlSentence
                    .Append("CREATE TABLE CHECKLISTITEMRESULT (CODE int IDENTITY(1,1) PRIMARY KEY, ")
                    ' Like the Oracle version, the result item keeps two foreign keys: one to its
                    ' result group and one to CHECKSTATUS. For that reason this statement has to
                    ' stay after both CHECKLISTGROUPRESULT and CHECKSTATUS have been created.
                    .Append("CHECKLISTGROUPRESULTCODE int CONSTRAINT FK_CHECKLISTGROUPRESULT_CHECKLISTITEMRESULT FOREIGN KEY REFERENCES CHECKLISTGROUPRESULT(CODE) NOT FOR REPLICATION, ")
                    .Append("ITEMINDEX int, ID nvarchar(50), ")
                    .Append("STATUSCODE int CONSTRAINT FK_CHECKSTATUS_CHECKLISTITEMRESULT FOREIGN KEY REFERENCES CHECKSTATUS(CODE) NOT FOR REPLICATION, DESCRIPTION nvarchar(1000), NOTE nvarchar(1000))")
                End With
                ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)
            End If

            ' From here on the statements are shared by both databases. CHECKSTATUS receives codes
            ' 0 to 4, each with a localized text, and REMOVED is set to 0 on every row.
            Dim enumTextString As String = uiText.GetUniversalText("DBconv_CheckStatus_NotSet", "Not set")
            ' OleDb binds ? placeholders by position, not by name, so "VALUEPARAM" is only a
            ' label. In the two-parameter calls further down, the parameters must be listed in the
            ' same order as their placeholders appear in the SQL.
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKSTATUS(CODE,VALUE,REMOVED) VALUES(0,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Passed", "Passed")
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKSTATUS(CODE,VALUE,REMOVED) VALUES(1,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Failed", "Failed")
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKSTATUS(CODE,VALUE,REMOVED) VALUES(2,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Skipped", "Skipped")
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKSTATUS(CODE,VALUE,REMOVED) VALUES(3,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_InProgress", "In Progress")
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKSTATUS(CODE,VALUE,REMOVED) VALUES(4,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            ' REQUIRERESULTNOTE is seeded with codes 1, 2 and 4. It reuses the CHECKSTATUS text
            ' keys, but code 4 here carries the "Skipped" text, while CHECKSTATUS stores "Skipped"
            ' under 3 and "In Progress" under 4. Codes from the two tables are therefore not
            ' interchangeable.
            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Passed", "Passed")
            ExecuteConversionSentenceWithParameter("INSERT INTO REQUIRERESULTNOTE(CODE,VALUE,REMOVED) VALUES(1,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Failed", "Failed")
            ExecuteConversionSentenceWithParameter("INSERT INTO REQUIRERESULTNOTE(CODE,VALUE,REMOVED) VALUES(2,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            enumTextString = uiText.GetUniversalText("DBconv_CheckStatus_Skipped", "Skipped")
            ExecuteConversionSentenceWithParameter("INSERT INTO REQUIRERESULTNOTE(CODE,VALUE,REMOVED) VALUES(4,?,0)", "VALUEPARAM", enumTextString, connection, transaction)

            ''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Add new quantity for check list procedure
            ''''''''''''''''''''''''''''''''''''''''''''''''''

            'Insert Check list procedure quantity into the database
            enumTextString = uiText.GetUniversalText("DBconv_Quantity_CheckList", "CHECKLIST")
            '18.11.2015
            'Check list quantity wasn't able to put as input. Changed from INSERT INTO QUANTITY(CODE,VALUE,ISINPUT,ISOUTPUT,REMOVED) VALUES(-16,?,0,0,1)
            ExecuteConversionSentenceWithParameter("INSERT INTO QUANTITY(CODE,VALUE,ISINPUT,ISOUTPUT,REMOVED) VALUES(-16,?,1,0,1)", "VALUEPARAM", enumTextString, connection, transaction)

            '' Update progress bar to position 65
            _updateProgressBar.Invoke(65)

            ''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 100452 calibration management WorkOrder numbers
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            'Add work order number field to the calibration procedure
            If ValleRo.Helpers.IsOracle = True Then
                ' Work-order columns are added to both procedure tables, but WORKORDERSTATUSCODE
                ' goes only on CALPROCEDURE, not on CALPROCEDUREHISTORY. Oracle uses its date type
                ' here, and the SQL Server branch uses datetime.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERNUMBER varchar2(50 CHAR)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERSTATUSCODE NUMBER(10)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERSTARTDATE date", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERENDDATE date", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERNUMBER varchar2(50 CHAR)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERSTARTDATE date", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERENDDATE date", connection, transaction)
            Else
                ' SQL Server equivalents of the work-order columns added in the Oracle branch
                ' above.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERNUMBER nvarchar(50)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERSTATUSCODE int", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERSTARTDATE datetime", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD WORKORDERENDDATE datetime", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERNUMBER nvarchar(50)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERSTARTDATE datetime", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD WORKORDERENDDATE datetime", connection, transaction)
            End If

            'Add work order status foreign key to calibration procedure table
            '27.08.2015
            'Renamed table to DB object
            If ValleRo.Helpers.IsOracle = True Then
                ' The foreign key can only be added after WORKORDERSTATUSCODE exists, and the
                ' WORKORDERSTATUS table must already be present. Existing procedure rows hold NULL
                ' in the new column, which the key accepts. The copy and status-setting calls that
                ' follow this step, and the seeded procedures, write codes that must exist in
                ' WORKORDERSTATUS.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_WOSTATUS FOREIGN KEY(WORKORDERSTATUSCODE) REFERENCES WORKORDERSTATUS(CODE)", connection, transaction)
            Else
                ' Same key as the Oracle statement, with SQL Server's NOT FOR REPLICATION option
                ' added.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_WOSTATUS FOREIGN KEY(WORKORDERSTATUSCODE) REFERENCES WORKORDERSTATUS(CODE) NOT FOR REPLICATION", connection, transaction)
            End If

            '' Update progress bar to position 70
            _updateProgressBar.Invoke(70)

            'IF the route in use copy old WorkOrderNumber from the route used position
            'route used is stored at the moment in user field 1 of calibration procedure
            '27.08.2015
            'Copy work order number from field position
            CopyWorkOrderNumberFromPositionToProcedure(connection, transaction)

            'IF is this Management or RouterManagement 'device to which field workorder data exists you can use instance id of device calibration procedure level
            '27.08.2015
            'Copy work order values from device user field
            '285.08.2015
            'Function name changed
            CopyWorkOrderDataFromFreeDevice(connection, transaction)

            'Update the new workorderstatuscode field with index position value of the previous work order status inside the previous work order status combo
            'use work order status definitions among with btp in use scheme using that workorderstatuscode
            '27.08.2015
            'Updates procedure WorkOrderStatus accoding to routers position work order status -field.
            SetWorkOrderStatusForProcedure(connection, transaction)

            ''''''''''''''''''''''''''''''''''''''''''''''''''
            'Create new actions for calibration procedure
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            'Add new action 1 to action table
            enumTextString = GetTruncatedActionText("ACTION_-430", "Work Order - Cancel")
            ' Two ACTION rows with fixed codes -430 and -440 and VIEWONLY and SECURITY both set to
            ' 1. These inserts are not wrapped in SystemCodeGenerationSetting calls. The names
            ' come from GetTruncatedActionText, not from uiText directly.
            ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-430, ? ,1,1)", "VALUEPARAM", enumTextString, connection, transaction)
            'Add new action 2 to action table
            enumTextString = GetTruncatedActionText("ACTION_-440", "Work Order - Complete")
            ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-440, ? ,1,1)", "VALUEPARAM", enumTextString, connection, transaction)

            ''''''''''''''''''''''''''''''''''''''''''''''''''
            'Activate check list inside IEC60079-17 functions
            '1) add the new Measunit for check list quantity
            ''''''''''''''''''''''''''''''''''''''''''''''''''

            '1) write values to measunit
            SystemCodeGenerationSetting("MEASUNIT", False, connection, transaction)
            SqlSentence.Length = 0
            With SqlSentence
                ' Unit -160 belongs to quantity -16, which is inserted earlier in this method, so
                ' that quantity insert must stay ahead of this one. The unit refers to itself as
                ' its own reference unit, with FACTOR 1 and CONSTANT 0, and its SYSTEMCODE repeats
                ' its CODE. All three checklist entities below use -160 as RANGEUNITCODE.
                .Append("INSERT INTO MEASUNIT(CODE,QUANTITYCODE, ISNEWEST, SIUNIT, UNITNAME, ")
                .Append("REFERUNITCODE, FACTOR, CONSTANT, SYSTEMCODE, REMOVED)")
                .Append(" VALUES(-160, -16, 1, ' ', ' ', -160, 1, 0 , -160, 0)")
            End With
            ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)
            ' Code generation for MEASUNIT is switched back on right after the single
            ' explicit-code insert. Each False call in this method has a matching True call for
            ' the same table, and any new explicit-code insert belongs between such a pair.
            SystemCodeGenerationSetting("MEASUNIT", True, connection, transaction)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '2) Create functions for check lists of IEC60079-17 and
            '3) create entities for functions
            ' b) table 1 checklist
            ' c) table 1 checks
            ' d) table 2 checklist
            ' e) table 2 checks
            '4) create procedures for the check list
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''

            '2) a) write values to function table for checklist
            SystemCodeGenerationSetting("FUNC", False, connection, transaction)
            ' These three texts are read once. The function name and abbreviation are later
            ' overwritten for the two IEC tables, but procedureForCheckListName is never
            ' reassigned. As a result, procedures -42, -43 and -44 are all stored under the same
            ' name.
            Dim checkListFuncName As String = uiText.GetUniversalText("DBconv_FuncType_ChecklistEmpty", "Checklist")
            Dim checkListFuncAbbr As String = uiText.GetUniversalText("DBconv_FuncAbbr_ChecklistEmpty_abbreviation", "cl")
            Dim procedureForCheckListName As String = uiText.GetUniversalText("DBconv_Procedure_name", "Procedure for Checklist")

            SqlSentence.Length = 0
            With SqlSentence
                .Append("INSERT INTO FUNC (FUNCCODE, CHANNELNUMBER, NAME, ABBREVIATION, STATUS, EVENTCLASSCODE, CALCNT, TRANSFCODE, OUTPUTERR, ")
                .Append("UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, TEMPLATE, REPEATABILITYFORMULACODE) ")
                ' The three FUNC inserts in this method differ only in FUNCCODE (-42, -43, -44)
                ' and in the bound name and abbreviation; all other column values are identical. A
                ' fourth checklist function would follow the same pattern.
                .Append("VALUES(-42, 1, ?, ?, 0, 5, 0, 0, 0, 0, 0, 0, 0, 0, 1, 11)")
            End With
            ' The name parameter is listed before the abbreviation parameter to match the order of
            ' the two ? placeholders in the VALUES clause.
            ExecuteConversionSentenceWith2Parameters(SqlSentence.ToString, "NAMEPARAM", checkListFuncName, "ABBREVIATIONPARAM", checkListFuncAbbr, connection, transaction)

            SystemCodeGenerationSetting("FUNC", True, connection, transaction)

            '2) b) Insert entity
            SystemCodeGenerationSetting("ENTITY", False, connection, transaction)
            ' Entity -52 ties function -42 to quantity -16 and unit -160, with a range of 0 to
            ' 100. The same offset is used for all three functions: entity code = function code -
            ' 10, so -42 gives -52, -43 gives -53 and -44 gives -54.
            ExecuteConversionSentence("INSERT INTO ENTITY (CODE, FUNCCODE, CATEGORYCODE, ENTITYROLECODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE) VALUES(-52, -42, -1, 1, -16, 0, 100, -160, -4)", connection, transaction)
            SystemCodeGenerationSetting("ENTITY", True, connection, transaction)

            '4) create procedures for the check list
            SystemCodeGenerationSetting("CALPROCEDURE", False, connection, transaction)
            ' Procedure -42 uses the same code as its function. It refers to columns added earlier
            ' in this method, such as WORKORDERSTATUSCODE, so the ALTER statements must run before
            ' it. Its status code 6 is checked by the foreign key added above, so WORKORDERSTATUS
            ' must contain a row with code 6.
            ExecuteConversionSentenceWithParameter("INSERT INTO CALPROCEDURE (CODE, FUNCCODE, NAME, ISACTIVE, DUEDATEMODECODE, STARTDATEMODECODE, INTERVALMODECODE, INTERVAL, INTERVALUNITCODE, WORKORDERSTATUSCODE) VALUES (-42, -42, ?, 1, 8, 2, 1, 12, -52, 6)", "NAMEPARAM", procedureForCheckListName, connection, transaction)
            SystemCodeGenerationSetting("CALPROCEDURE", True, connection, transaction)

            'Groups for check list
            SystemCodeGenerationSetting("CHECKLISTGROUP", False, connection, transaction)
            ' The single group -1 gives procedure -42 one group at order index 0. Its name is read
            ' inline from uiText instead of from a variable.
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-1, -42, 0, ?)", "GROUPNAMEPARAM", uiText.GetUniversalText("DBconv_CheckItem_Group1", "Group 1"), connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTGROUP", True, connection, transaction)

            'Data for check list items
            SystemCodeGenerationSetting("CHECKLISTITEM", False, connection, transaction)
            ' Three placeholder items with codes -1 to -3, all in group -1, with ITEMINDEX 0 to 2.
            ' The IEC item ranges used further down start at -4, directly after these three codes.
            ExecuteConversionSentenceWith2Parameters("INSERT INTO CHECKLISTITEM (CODE, CHECKLISTGROUPCODE, ITEMINDEX, ID, DESCRIPTION) VALUES (-1, -1, 0, ?, ?)", "IDPARAM", uiText.GetUniversalText("DBconv_CheckItem1", "Checklist item 1"), "DESCRIPTIONPARAMATER", "", connection, transaction)
            ExecuteConversionSentenceWith2Parameters("INSERT INTO CHECKLISTITEM (CODE, CHECKLISTGROUPCODE, ITEMINDEX, ID, DESCRIPTION) VALUES (-2, -1, 1, ?, ?)", "IDPARAM", uiText.GetUniversalText("DBconv_CheckItem2", "Checklist item 2"), "DESCRIPTIONPARAMATER", "", connection, transaction)
            ExecuteConversionSentenceWith2Parameters("INSERT INTO CHECKLISTITEM (CODE, CHECKLISTGROUPCODE, ITEMINDEX, ID, DESCRIPTION) VALUES (-3, -1, 2, ?, ?)", "IDPARAM", uiText.GetUniversalText("DBconv_CheckItem3", "Checklist item 3"), "DESCRIPTIONPARAMATER", "", connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTITEM", True, connection, transaction)

            'Data for "Table 1 Checklist, IEC60079-17"
            'Textstrings for groups
            Dim table1Group1Name As String = uiText.GetUniversalText("DBconv_table1Group1Name", "GENERAL (ALL EQUIPMENT)")
            ' Group names for the Table 1 procedure, used by groups -2, -3 and -4 in that order.
            Dim table1Group2Name As String = uiText.GetUniversalText("DBconv_table1Group2Name", "INSTALLATION - GENERAL")
            Dim table1Group3Name As String = uiText.GetUniversalText("DBconv_table1Group3Name", "ENVIRONMENT")

            'Table1 group1 check items for "Table 1 Checklist, IEC60079-17"
            Dim Table1Group1Items As New List(Of CheckItem)
            'BDV-587
            'GetUniversalText(key from default language, English text if key is not found)
            Table1Group1Items.Add(New CheckItem("A1", uiText.GetUniversalText("DBconv_CheckItem_Table1_A1", "Equipment is appropriate to the EPL/Zone requirements of the location")))
            ' The check texts are collected in memory first and written later by InsertChecksToDb.
            ' Each CheckItem pairs a short ID with a localized text. The order of the Add calls is
            ' the order in which the list holds the items.
            Table1Group1Items.Add(New CheckItem("A2", uiText.GetUniversalText("DBconv_CheckItem_Table1_A2", "Equipment group is correct")))
            Table1Group1Items.Add(New CheckItem("A3", uiText.GetUniversalText("DBconv_CheckItem_Table1_A3", "Equipment temperature class is correct (only for gas)")))
            Table1Group1Items.Add(New CheckItem("A4", uiText.GetUniversalText("DBconv_CheckItem_Table1_A4", "Equipment maximum surface temperature is correct")))
            Table1Group1Items.Add(New CheckItem("A5", uiText.GetUniversalText("DBconv_CheckItem_Table1_A5", "Degree of protection (IP grade) of equipment is appropriate for the level of protection/group/conductivity")))
            'BDV-587
            Table1Group1Items.Add(New CheckItem("A6", uiText.GetUniversalText("DBconv_CheckItem_Table1_A6", "Equipment circuit identification is correct")))
            Table1Group1Items.Add(New CheckItem("A7", uiText.GetUniversalText("DBconv_CheckItem_Table1_A7", "Equipment circuit identification is available")))
            Table1Group1Items.Add(New CheckItem("A8", uiText.GetUniversalText("DBconv_CheckItem_Table1_A8", "Enclosure, glass parts and glass-to-metal sealing gaskets and/or compounds are satisfactory")))
            Table1Group1Items.Add(New CheckItem("A9", uiText.GetUniversalText("DBconv_CheckItem_Table1_A9", "There is no damage or unauthorized modifications")))
            Table1Group1Items.Add(New CheckItem("A10", uiText.GetUniversalText("DBconv_CheckItem_Table1_A10", "There is no evidence of unauthorized modifications")))
            'Columnname change
            Table1Group1Items.Add(New CheckItem("A11", uiText.GetUniversalText("DBconv_CheckItem_Table1_A11", "Bolts, cable entry devices (direct and indirect) and blanking elements are of the correct type and are complete and tight" & System.Environment.NewLine & System.Environment.NewLine & "- physical check" & System.Environment.NewLine & "- visual check")))
            ' Multi-line texts are built with System.Environment.NewLine. The line breaks stored
            ' in the database are therefore those of the machine running the conversion (CR LF on
            ' Windows), and only the English fallback contains them; a translated text replaces
            ' the whole string.
            Table1Group1Items.Add(New CheckItem("A12", uiText.GetUniversalText("DBconv_CheckItem_Table1_A12", "Threaded covers on enclosures are of the correct type, are tight and secured" & System.Environment.NewLine & System.Environment.NewLine & "- physical check" & System.Environment.NewLine & "- visual check")))
            Table1Group1Items.Add(New CheckItem("A13", uiText.GetUniversalText("DBconv_CheckItem_Table1_A13", "Joint surfaces are clean and undamaged and gaskets, if any, are satisfactory and positioned correctly")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A14", uiText.GetUniversalText("DBconv_CheckItem_Table1_A14", "Condition of enclosure gaskets is satisfactory")))
            Table1Group1Items.Add(New CheckItem("A15", uiText.GetUniversalText("DBconv_CheckItem_Table1_A15", "There is no evidence of ingress of water or dust in the enclosure in accordance with the IP rating")))
            'Formating change
            Table1Group1Items.Add(New CheckItem("A16", uiText.GetUniversalText("DBconv_CheckItem_Table1_A16", "Dimensions of flanged joint gaps are:" & System.Environment.NewLine & System.Environment.NewLine & "- within the limits in accordance with manufacturer's documentation or" & System.Environment.NewLine & "- within maximum values permitted by relevant construction standard at time of installation or" & System.Environment.NewLine & "- within maximum values permitted by site documentation")))
            Table1Group1Items.Add(New CheckItem("A17", uiText.GetUniversalText("DBconv_CheckItem_Table1_A17", "Electrical connections are tight")))
            Table1Group1Items.Add(New CheckItem("A18", uiText.GetUniversalText("DBconv_CheckItem_Table1_A18", "Unused terminals are tightened")))
            Table1Group1Items.Add(New CheckItem("A19", uiText.GetUniversalText("DBconv_CheckItem_Table1_A19", "Enclosed-break and hermetically sealed devices are undamaged")))
            Table1Group1Items.Add(New CheckItem("A20", uiText.GetUniversalText("DBconv_CheckItem_Table1_A20", "Encapsulated components are undamaged")))
            Table1Group1Items.Add(New CheckItem("A21", uiText.GetUniversalText("DBconv_CheckItem_Table1_A21", "Flameproof components are undamaged")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A22", uiText.GetUniversalText("DBconv_CheckItem_Table1_A22", "Restricted breathing enclosure is satisfactory- (type " & """" & "nR" & """" & " only)")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A23", uiText.GetUniversalText("DBconv_CheckItem_Table1_A23", "Test port, if fitted, is functional- (type " & """" & "nR" & """" & " only)")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A24", uiText.GetUniversalText("DBconv_CheckItem_Table1_A24", "Breathing operation is satisfactory- (type " & """" & "nR" & """" & " only)")))
            ' The Table 1 general group ends at A31, so it holds 31 items. That count sets the
            ' spacing of the code ranges passed to InsertChecksToDb further down.
            Table1Group1Items.Add(New CheckItem("A25", uiText.GetUniversalText("DBconv_CheckItem_Table1_A25", "Breathing and draining devices are satisfactory")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A26", uiText.GetUniversalText("DBconv_CheckItem_Table1_A26", "Fluorescent lamps are not indicating EOL effects")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A27", uiText.GetUniversalText("DBconv_CheckItem_Table1_A27", "HID lamps are not indicating EOL effects")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A28", uiText.GetUniversalText("DBconv_CheckItem_Table1_A28", "Lamp type, rating, pin configuration and position are correct")))
            ' Each text is stored as one DESCRIPTION value, which holds up to 1000 characters in
            ' both dialects. Longer translations would not fit that column.
            Table1Group1Items.Add(New CheckItem("A29", uiText.GetUniversalText("DBconv_CheckItem_Table1_A29", "Motor fans have sufficient clearance to the enclosure and/or covers, cooling systems are undamaged, motor foundations have no indentations or cracks.")))
            Table1Group1Items.Add(New CheckItem("A30", uiText.GetUniversalText("DBconv_CheckItem_Table1_A30", "The ventilation airflow is not impeded")))
            'Wording change
            Table1Group1Items.Add(New CheckItem("A31", uiText.GetUniversalText("DBconv_CheckItem_Table1_A31", "Insulation resistance (IR) of the motor windings is satisfactory")))

            'Table1 group2 check items for "Table 1 Checklist, IEC60079-17"
            Dim Table1Group2Items As New List(Of CheckItem)
            ' The Table 1 installation group runs from B1 to B23, so it holds 23 items.
            Table1Group2Items.Add(New CheckItem("B1", uiText.GetUniversalText("DBconv_CheckItem_Table1_B1", "Type of cable is appropriate")))
            Table1Group2Items.Add(New CheckItem("B2", uiText.GetUniversalText("DBconv_CheckItem_Table1_B2", "There is no obvious damage to cables")))
            Table1Group2Items.Add(New CheckItem("B3", uiText.GetUniversalText("DBconv_CheckItem_Table1_B3", "Sealing of trunking, ducts, pipes and/or conduits is satisfactory")))
            Table1Group2Items.Add(New CheckItem("B4", uiText.GetUniversalText("DBconv_CheckItem_Table1_B4", "Stopping boxes and cable boxes are correctly filled")))
            Table1Group2Items.Add(New CheckItem("B5", uiText.GetUniversalText("DBconv_CheckItem_Table1_B5", "Integrity of conduit system and interface with mixed system maintained")))
            'Formatting change
            Table1Group2Items.Add(New CheckItem("B6", uiText.GetUniversalText("DBconv_CheckItem_Table1_B6", "Earthing connections, including any supplementary earthing bonding connections are satisfactory (for example connections are tight and conductors are of sufficient cross-section)" & System.Environment.NewLine & System.Environment.NewLine & "- physical check" & System.Environment.NewLine & "- visual check")))
            'Wording change
            Table1Group2Items.Add(New CheckItem("B7", uiText.GetUniversalText("DBconv_CheckItem_Table1_B7", "Fault loop impedance (TN systems) or earthing resistance (IT systems) is satisfactory")))
            Table1Group2Items.Add(New CheckItem("B8", uiText.GetUniversalText("DBconv_CheckItem_Table1_B8", "Automatic electrical protective devices are set correctly (auto-reset not possible)")))
            Table1Group2Items.Add(New CheckItem("B9", uiText.GetUniversalText("DBconv_CheckItem_Table1_B9", "Automatic electrical protective devices operate within permitted limits")))
            Table1Group2Items.Add(New CheckItem("B10", uiText.GetUniversalText("DBconv_CheckItem_Table1_B10", "Specific conditions of use (if applicable) are complied with")))
            Table1Group2Items.Add(New CheckItem("B11", uiText.GetUniversalText("DBconv_CheckItem_Table1_B11", "Cables not in use are correctly terminated")))
            Table1Group2Items.Add(New CheckItem("B12", uiText.GetUniversalText("DBconv_CheckItem_Table1_B12", "Obstructions adjacent to flameproof flanged joints are in accordance with IEC 60079-14")))
            Table1Group2Items.Add(New CheckItem("B13", uiText.GetUniversalText("DBconv_CheckItem_Table1_B13", "Variable voltage/frequency installation complies with documentation")))
            Table1Group2Items.Add(New CheckItem("B14", uiText.GetUniversalText("DBconv_CheckItem_Table1_B14", "Temperature sensors function according to manufacturer's documents")))
            Table1Group2Items.Add(New CheckItem("B15", uiText.GetUniversalText("DBconv_CheckItem_Table1_B15", "Safety cut off devices function according to manufacturer's documents")))
            Table1Group2Items.Add(New CheckItem("B16", uiText.GetUniversalText("DBconv_CheckItem_Table1_B16", "The setting of the safety cut off is sealed")))
            'Wording change
            Table1Group2Items.Add(New CheckItem("B17", uiText.GetUniversalText("DBconv_CheckItem_Table1_B17", "Reset of a heating system safety cut off possible with tool only")))
            Table1Group2Items.Add(New CheckItem("B18", uiText.GetUniversalText("DBconv_CheckItem_Table1_B18", "Auto-reset is not possible")))
            'Wording change
            Table1Group2Items.Add(New CheckItem("B19", uiText.GetUniversalText("DBconv_CheckItem_Table1_B19", "Reset of a safety cut off under fault conditions is prevented")))
            Table1Group2Items.Add(New CheckItem("B20", uiText.GetUniversalText("DBconv_CheckItem_Table1_B20", "Safety cut off independent from control system")))
            Table1Group2Items.Add(New CheckItem("B21", uiText.GetUniversalText("DBconv_CheckItem_Table1_B21", "Level switch is installed and correctly set, if required")))
            Table1Group2Items.Add(New CheckItem("B22", uiText.GetUniversalText("DBconv_CheckItem_Table1_B22", "Flow switch is installed and correctly set, if required")))
            'Wording change
            Table1Group2Items.Add(New CheckItem("B23", uiText.GetUniversalText("DBconv_CheckItem_Table1_B23", "Motor protection devices operate within the permitted tE or tA time limits")))

            'Table1 group3 check items for "Table 1 Checklist, IEC60079-17"
            Dim Table1Group3Items As New List(Of CheckItem)
            ' The Table 1 environment group holds three items, C1 to C3.
            Table1Group3Items.Add(New CheckItem("C1", uiText.GetUniversalText("DBconv_CheckItem_Table1_C1", "Equipment is adequately protected against corrosion, weather, vibration and other adverse factors")))
            Table1Group3Items.Add(New CheckItem("C2", uiText.GetUniversalText("DBconv_CheckItem_Table1_C2", "No undue accumulation of dust and dirt")))
            Table1Group3Items.Add(New CheckItem("C3", uiText.GetUniversalText("DBconv_CheckItem_Table1_C3", "Electrical insulation is clean and dry")))


            '''''''''''''''''''''''''
            'Insert data related with TABLE 1 checklist IEC60079-17
            '''''''''''''''''''''''''
            '2) a) table 1 checklist function
            SystemCodeGenerationSetting("FUNC", False, connection, transaction)
            ' The same two variables are reused and now hold the Table 1 function name and
            ' abbreviation before the insert for function -43.
            checkListFuncName = uiText.GetUniversalText("DBconv_FuncType_ChecklistIEC6007917Table1", "Checklist, IEC60079-17, Table 1")
            checkListFuncAbbr = uiText.GetUniversalText("DBconv_FuncAbbr_ChecklistIEC6007917Table1_abbreviation", "c6007917_1")

            SqlSentence.Length = 0
            With SqlSentence
                .Append("INSERT INTO FUNC (FUNCCODE, CHANNELNUMBER, NAME, ABBREVIATION, STATUS, EVENTCLASSCODE, CALCNT, TRANSFCODE, OUTPUTERR, ")
                .Append("UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, TEMPLATE, REPEATABILITYFORMULACODE) ")
                .Append("VALUES(-43, 1, ?, ?, 0, 5, 0, 0, 0, 0, 0, 0, 0, 0, 1, 11)")
            End With
            ExecuteConversionSentenceWith2Parameters(SqlSentence.ToString, "NAMEPARAM", checkListFuncName, "ABBREVIATIONPARAM", checkListFuncAbbr, connection, transaction)
            SystemCodeGenerationSetting("FUNC", True, connection, transaction)

            '2) b) table 1 checklist entity
            SystemCodeGenerationSetting("ENTITY", False, connection, transaction)
            ' Entity -53 for function -43 repeats the values of entity -52, apart from its own
            ' code and function code.
            ExecuteConversionSentence("INSERT INTO ENTITY (CODE, FUNCCODE, CATEGORYCODE, ENTITYROLECODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE) VALUES(-53, -43, -1, 1, -16, 0, 100, -160, -4)", connection, transaction)
            SystemCodeGenerationSetting("ENTITY", True, connection, transaction)

            '4) create procedures for the check lists
            'table 1
            SystemCodeGenerationSetting("CALPROCEDURE", False, connection, transaction)
            ' Procedure -43 uses the same shared name, intervals and status code 6 as procedure
            ' -42.
            ExecuteConversionSentenceWithParameter("INSERT INTO CALPROCEDURE (CODE, FUNCCODE, NAME, ISACTIVE, DUEDATEMODECODE, STARTDATEMODECODE, INTERVALMODECODE, INTERVAL, INTERVALUNITCODE, WORKORDERSTATUSCODE) VALUES (-43, -43, ?, 1, 8, 2, 1, 12, -52, 6)", "NAMEPARAM", procedureForCheckListName, connection, transaction)
            SystemCodeGenerationSetting("CALPROCEDURE", True, connection, transaction)
            'Groups for check list
            SystemCodeGenerationSetting("CHECKLISTGROUP", False, connection, transaction)
            ' Groups -2, -3 and -4 belong to procedure -43 and get order indexes 0, 1 and 2, in
            ' the same order as the three group-name variables.
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-2, -43, 0, ?)", "GROUPNAMEPARAM", table1Group1Name, connection, transaction)
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-3, -43, 1, ?)", "GROUPNAMEPARAM", table1Group2Name, connection, transaction)
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-4, -43, 2, ?)", "GROUPNAMEPARAM", table1Group3Name, connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTGROUP", True, connection, transaction)

            'Data for check list items
            SystemCodeGenerationSetting("CHECKLISTITEM", False, connection, transaction)
            ' Worked numbers: the first group starts at -4 and holds 31 items. Since -4 - 31 =
            ' -35, the next call starts at -35, so with one code per item the ranges do not
            ' overlap. That gives -4 to -34 for group -2.
            InsertChecksToDb(-4, -2, Table1Group1Items, connection, transaction)
            ' 23 items starting at -35 reach -57, and -35 - 23 = -58, which is where the third
            ' group starts.
            InsertChecksToDb(-35, -3, Table1Group2Items, connection, transaction)
            ' Three items starting at -58 use -58 to -60. The Table 2 ranges begin at -61, so if a
            ' list grows, the starting codes after it must move as well.
            InsertChecksToDb(-58, -4, Table1Group3Items, connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTITEM", True, connection, transaction)

            '''''''''''''''''''''''''
            'Insert data related with TABLE 2 checklist IEC60079-17
            '''''''''''''''''''''''''
            'Data for "Table 2 Checklist, IEC60079-17"
            'Textstrings for groups
            Dim table2Group1Name As String = uiText.GetUniversalText("DBconv_table2Group1Name", "EQUIPMENT")
            ' Group names for the Table 2 procedure, used by groups -5, -6 and -7 in that order.
            Dim table2Group2Name As String = uiText.GetUniversalText("DBconv_table2Group2Name", "INSTALLATION")
            Dim table2Group3Name As String = uiText.GetUniversalText("DBconv_table2Group3Name", "ENVIRONMENT")

            'Table2 group1 check items for "Table 2 Checklist, IEC60079-17"
            Dim Table2Group1Items As New List(Of CheckItem)
            'BDV-587
            Table2Group1Items.Add(New CheckItem("A1", uiText.GetUniversalText("DBconv_CheckItem_Table2_A1", "Circuit and/or equipment documentation is appropriate to the EPL/Zone")))
            ' The Table 2 equipment list runs from A1 to A17, so it holds 17 items. These IDs
            ' repeat the Table 1 IDs, but they belong to different groups, so only the ID and
            ' group together pick out one item.
            Table2Group1Items.Add(New CheckItem("A2", uiText.GetUniversalText("DBconv_CheckItem_Table2_A2", "Equipment installed is that specified in the documentation")))
            Table2Group1Items.Add(New CheckItem("A3", uiText.GetUniversalText("DBconv_CheckItem_Table2_A3", "Circuit and/or equipment category and group correct")))
            'Wording change
            Table2Group1Items.Add(New CheckItem("A4", uiText.GetUniversalText("DBconv_CheckItem_Table2_A4", "IP rating of equipment is appropriate to the Group Ill material present")))
            Table2Group1Items.Add(New CheckItem("A5", uiText.GetUniversalText("DBconv_CheckItem_Table2_A5", "Equipment temperature class is correct")))
            'Wording change
            Table2Group1Items.Add(New CheckItem("A6", uiText.GetUniversalText("DBconv_CheckItem_Table2_A6", "Ambient temperature range of the apparatus is correct for the installation")))
            'Wording change
            Table2Group1Items.Add(New CheckItem("A7", uiText.GetUniversalText("DBconv_CheckItem_Table2_A7", "Service temperature range of the apparatus is correct for the installation")))
            Table2Group1Items.Add(New CheckItem("A8", uiText.GetUniversalText("DBconv_CheckItem_Table2_A8", "Installation is clearly labelled")))
            Table2Group1Items.Add(New CheckItem("A9", uiText.GetUniversalText("DBconv_CheckItem_Table2_A9", "Enclosure, glass parts and glass-to-metal sealing gaskets and/or compounds are satisfactory")))
            'Columnnamechange
            Table2Group1Items.Add(New CheckItem("A10", uiText.GetUniversalText("DBconv_CheckItem_Table2_A10", "Cable glands and blanking elements are the correct type, complete and tight" & System.Environment.NewLine & System.Environment.NewLine & "- physical check" & System.Environment.NewLine & "- visual check")))
            Table2Group1Items.Add(New CheckItem("A11", uiText.GetUniversalText("DBconv_CheckItem_Table2_A11", "There are no unauthorized modifications")))
            Table2Group1Items.Add(New CheckItem("A12", uiText.GetUniversalText("DBconv_CheckItem_Table2_A12", "There is no evidence of unauthorized modifications")))
            'Columnnamechange
            Table2Group1Items.Add(New CheckItem("A13", uiText.GetUniversalText("DBconv_CheckItem_Table2_A13", "Diode safety barriers, galvanic isolators, relays and other energy limiting devices are of the approved type, installed in accordance with the certification requirements and securely earthed where required")))
            'Wording change
            Table2Group1Items.Add(New CheckItem("A14", uiText.GetUniversalText("DBconv_CheckItem_Table2_A14", "Condition of enclosure gaskets is satisfactory")))
            Table2Group1Items.Add(New CheckItem("A15", uiText.GetUniversalText("DBconv_CheckItem_Table2_A15", "Electrical connections are tight")))
            Table2Group1Items.Add(New CheckItem("A16", uiText.GetUniversalText("DBconv_CheckItem_Table2_A16", "Printed circuit boards are clean and undamaged")))
            Table2Group1Items.Add(New CheckItem("A17", uiText.GetUniversalText("DBconv_CheckItem_Table2_A17", "The maximum voltage Um of the associated apparatus is not exceeded")))

            'Table2 group2 check items for "Table 2 Checklist, IEC60079-17"
            Dim Table2Group2Items As New List(Of CheckItem)
            ' The Table 2 installation group holds 13 items, B1 to B13.
            Table2Group2Items.Add(New CheckItem("B1", uiText.GetUniversalText("DBconv_CheckItem_Table2_B1", "Cables are installed in accordance with the documentation")))
            Table2Group2Items.Add(New CheckItem("B2", uiText.GetUniversalText("DBconv_CheckItem_Table2_B2", "Cable screens are earthed in accordance with the documentation")))
            Table2Group2Items.Add(New CheckItem("B3", uiText.GetUniversalText("DBconv_CheckItem_Table2_B3", "There is no obvious damage to cables")))
            Table2Group2Items.Add(New CheckItem("B4", uiText.GetUniversalText("DBconv_CheckItem_Table2_B4", "Sealing of trunking, ducts, pipes and/or conduits is satisfactory")))
            Table2Group2Items.Add(New CheckItem("B5", uiText.GetUniversalText("DBconv_CheckItem_Table2_B5", "Point-to-point connections are all correct (initial inspection only)")))
            'Formatting change
            Table2Group2Items.Add(New CheckItem("B6", uiText.GetUniversalText("DBconv_CheckItem_Table2_B6", "Earth continuity is satisfactory (e.g. connections are tight, conductors are of sufficient crosssection) for non-galvanically isolated circuits")))
            Table2Group2Items.Add(New CheckItem("B7", uiText.GetUniversalText("DBconv_CheckItem_Table2_B7", "Earth connections maintain the integrity of the type of protection")))
            Table2Group2Items.Add(New CheckItem("B8", uiText.GetUniversalText("DBconv_CheckItem_Table2_B8", "Intrinsically safe circuit earthing is satisfactory")))
            Table2Group2Items.Add(New CheckItem("B9", uiText.GetUniversalText("DBconv_CheckItem_Table2_B9", "Insulation resistance is satisfactory")))
            Table2Group2Items.Add(New CheckItem("B10", uiText.GetUniversalText("DBconv_CheckItem_Table2_B10", "Separation is maintained between intrinsically safe and non-intrinsically safe circuits in common distribution boxes or relay cubicles")))
            Table2Group2Items.Add(New CheckItem("B11", uiText.GetUniversalText("DBconv_CheckItem_Table2_B11", "Short-circuit protection of the power supply is in accordance with the documentation")))
            Table2Group2Items.Add(New CheckItem("B12", uiText.GetUniversalText("DBconv_CheckItem_Table2_B12", "Specific conditions of use (if applicable) are complied with")))
            Table2Group2Items.Add(New CheckItem("B13", uiText.GetUniversalText("DBconv_CheckItem_Table2_B13", "Cables not in use are correctly terminated")))

            'Table2 group3 check items for "Table 2 Checklist, IEC60079-17"
            Dim Table2Group3Items As New List(Of CheckItem)
            ' The Table 2 environment group holds two items, C1 and C2.
            Table2Group3Items.Add(New CheckItem("C1", uiText.GetUniversalText("DBconv_CheckItem_Table2_C1", "Equipment is adequately protected against corrosion, weather, vibration and other adverse factors")))
            Table2Group3Items.Add(New CheckItem("C2", uiText.GetUniversalText("DBconv_CheckItem_Table2_C2", "No undue external accumulation of dust and dirt")))

            '2) a) table 2 checklist function
            SystemCodeGenerationSetting("FUNC", False, connection, transaction)
            ' The name and abbreviation variables are reassigned again, now for function -44.
            checkListFuncName = uiText.GetUniversalText("DBconv_FuncType_ChecklistIEC6007917Table2", "Checklist, IEC60079-17, Table 2")
            checkListFuncAbbr = uiText.GetUniversalText("DBconv_FuncAbbr_ChecklistIEC6007917Table2_abbreviation", "c6007917_2")

            SqlSentence.Length = 0
            With SqlSentence
                .Append("INSERT INTO FUNC (FUNCCODE, CHANNELNUMBER, NAME, ABBREVIATION, STATUS, EVENTCLASSCODE, CALCNT, TRANSFCODE, OUTPUTERR, ")
                .Append("UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, TEMPLATE, REPEATABILITYFORMULACODE) ")
                .Append("VALUES(-44, 1, ?, ?, 0, 5, 0, 0, 0, 0, 0, 0, 0, 0, 1, 11)")
            End With
            ExecuteConversionSentenceWith2Parameters(SqlSentence.ToString, "NAMEPARAM", checkListFuncName, "ABBREVIATIONPARAM", checkListFuncAbbr, connection, transaction)
            SystemCodeGenerationSetting("FUNC", True, connection, transaction)

            '2) b) table 2 checklist entity
            SystemCodeGenerationSetting("ENTITY", False, connection, transaction)
            ' Entity -54 follows the same offset rule: function -44 minus 10.
            ExecuteConversionSentence("INSERT INTO ENTITY (CODE, FUNCCODE, CATEGORYCODE, ENTITYROLECODE, QUANTITYCODE, RANGE0, RANGE100, RANGEUNITCODE, DIOMCODE) VALUES(-54, -44, -1, 1, -16, 0, 100, -160, -4)", connection, transaction)
            SystemCodeGenerationSetting("ENTITY", True, connection, transaction)

            '4) create procedures for the check list
            'table 2
            SystemCodeGenerationSetting("CALPROCEDURE", False, connection, transaction)
            ' Procedure -44 is the third procedure stored under the shared checklist name.
            ExecuteConversionSentenceWithParameter("INSERT INTO CALPROCEDURE (CODE, FUNCCODE, NAME, ISACTIVE, DUEDATEMODECODE, STARTDATEMODECODE, INTERVALMODECODE, INTERVAL, INTERVALUNITCODE, WORKORDERSTATUSCODE) VALUES (-44, -44, ?, 1, 8, 2, 1, 12, -52, 6)", "NAMEPARAM", procedureForCheckListName, connection, transaction)
            SystemCodeGenerationSetting("CALPROCEDURE", True, connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTGROUP", False, connection, transaction)
            ' Groups -5, -6 and -7 belong to procedure -44 with order indexes 0, 1 and 2.
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-5, -44, 0, ?)", "GROUPNAMEPARAM", table2Group1Name, connection, transaction)
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-6, -44, 1, ?)", "GROUPNAMEPARAM", table2Group2Name, connection, transaction)
            ExecuteConversionSentenceWithParameter("INSERT INTO CHECKLISTGROUP (CODE, PROCCODE, GROUPORDERINDEX, GROUPNAME) VALUES (-7, -44, 2, ?)", "GROUPNAMEPARAM", table2Group3Name, connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTGROUP", True, connection, transaction)
            'Data for check list items
            SystemCodeGenerationSetting("CHECKLISTITEM", False, connection, transaction)
            ' 17 items starting at -61 use -61 to -77 if each item takes one code. The next range
            ' starts at -80, so -78 and -79 are left free.
            InsertChecksToDb(-61, -5, Table2Group1Items, connection, transaction)
            ' 13 items starting at -80 reach -92, and -80 - 13 = -93, which is where the last
            ' group starts.
            InsertChecksToDb(-80, -6, Table2Group2Items, connection, transaction)
            ' The last two items take -93 and -94, so the seeded item codes stay between -1 and
            ' -94.
            InsertChecksToDb(-93, -7, Table2Group3Items, connection, transaction)
            SystemCodeGenerationSetting("CHECKLISTITEM", True, connection, transaction)

            '''''''''''''''''''''''''''''''''''
            'Add report texts that are used when saving and workorder related
            '''''''''''''''''''''''''''''''''''

            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.CHECKLISTDESCRIPTION','/CLIENT_SIDE/FORMS/CalProcedure/lblCheckListDescription')", connection, transaction)
            ' Each REPORTTEXTLINK row pairs a report variable path with a language-file path.
            ' Several rows further down store the literal '0' as the path instead of a file path.
            ' All these values are fixed text and use no parameters.
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.CHECKLISTGROUPS','/CLIENT_SIDE/UNIVERSAL/CheckListGroupName')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.CHECKLISTITEMDESCRIPTIONS','/CLIENT_SIDE/UNIVERSAL/CheckListItemDesc')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.CHECKLISTITEMIDS','/CLIENT_SIDE/UNIVERSAL/CheckListItemId')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.REQUIRERESULTNOTE','/CLIENT_SIDE/FORMS/CalProcedure/lblRequireResultNote')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.WORKORDERNUMBER','/CLIENT_SIDE/FORMS/CalProcWOView/lblWONumber')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.WORKORDERSTARTDATE','/CLIENT_SIDE/FORMS/CalProcWOView/lblWOStartDate')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.WORKORDERENDDATE','/CLIENT_SIDE/FORMS/CalProcWOView/lblWOEndDate')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.WORKORDERSTATUS','/CLIENT_SIDE/FORMS/CalProcWOView/lblWOStatus')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Procedure.WORKORDERSTATUSCODE','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.CHECKLISTITEMSTOTAL','/CLIENT_SIDE/UNIVERSAL/CheckListItemCount')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.CHECKLISTITEMSTOTALFAILED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Failed')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.CHECKLISTITEMSTOTALPASSED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Passed')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.CHECKLISTITEMSTOTALSKIPPED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Skipped')", connection, transaction)
            ' Each of these calibration-interval variables is linked to the same CalibView label
            ' path.
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.ICAL_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.OCAL_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.IMOD_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.OMOD_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SETCAL_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SETMOD_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.RESETCAL_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.RESETMOD_ALLUSED_CALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SCALEWEIGHTSETSALLUSEDCALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)

            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Results.SCALEWEIGHTSALLUSEDCALINTERVAL','/CLIENT_SIDE/FORMS/CalibView/lblCalPeriod')", connection, transaction)
            ' The Check_Lists rows link the checklist report variables, covering status,
            ' description, notes, environment values and repeat data.
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ASFOUND','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CALNOTE','/CLIENT_SIDE/FORMS/ResultProperties/lblCalNote')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CALPASSED','/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblCalibrationStatus')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CHECKLISTITEMSTOTAL','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CHECKLISTITEMSTOTALFAILED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Failed')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CHECKLISTITEMSTOTALPASSED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Passed')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CHECKLISTITEMSTOTALSKIPPED','/CLIENT_SIDE/UNIVERSAL/CheckStatus_Skipped')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.CHECKSTATUS','/CLIENT_SIDE/FORMS/ResultCheckListItemView/lblResult')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.DESCRIPTION','/CLIENT_SIDE/FORMS/ResultCheckListItemView/lblDescription')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ENVHUMI','/CLIENT_SIDE/FORMS/ResultProperties/lblEnvHum')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ENVPRESSURE','/CLIENT_SIDE/FORMS/ResultProperties/lblEnvPress')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ENVPUNIT','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ENVTEMP','/CLIENT_SIDE/FORMS/ResultProperties/lblEnvTemp')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.GROUPNAME','/CLIENT_SIDE/UNIVERSAL/CheckListGroupName')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.GROUPORDERINDEX','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ID','/CLIENT_SIDE/FORMS/ResultCheckListItemView/lblID')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.ITEMINDEX','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.NOTE','/CLIENT_SIDE/FORMS/ResultCheckListItemView/lblResultNote')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.REPEATNO','/CLIENT_SIDE/UNIVERSAL/grid_regular_repeat_caption')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.REPEATTIME','/CLIENT_SIDE/FORMS/ResultFilterView/lblCalibrationTime')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.STATUSCODE','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.TEMPUNIT','0')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.UTCTIME','/CLIENT_SIDE/FORMS/ResultFilterView/lblCalibrationTime')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTTEXTLINK(REPORTVARIABLEPATH, LANGUAGEFILEPATH) VALUES('Check_Lists.WORKTIMEUSED','/CLIENT_SIDE/FORMS/ResultProperties/lblWorkHours')", connection, transaction)

            ' 102803 -- Results that are exported are marked on the event history, meaning those that already existed are marked by default.
            SqlSentence.Length = 0
            ' The export flag column uses NUMBER(3) on Oracle and tinyint on SQL Server, the same
            ' pairing as the REMOVED columns created above.
            If ValleRo.Helpers.IsOracle = True Then
                SqlSentence.Append("ALTER TABLE EVENTHISTORY ADD ISWOEXPORTED NUMBER(3)")
            Else
                SqlSentence.Append("ALTER TABLE EVENTHISTORY ADD ISWOEXPORTED tinyint")
            End If
            ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

            SqlSentence.Length = 0
            ' This UPDATE has no WHERE clause, so it sets the flag to 1 on every event row that
            ' exists at conversion time. Rows added later get NULL unless whatever writes them
            ' sets the flag, because no default is declared for the column.
            SqlSentence.Append("UPDATE EVENTHISTORY SET ISWOEXPORTED = 1")
            ExecuteConversionSentence(SqlSentence.ToString, connection, transaction)

            ' Adds EVENTHISTORY.ISWOEXPORTED to REPORTEXCLUDE. It must run after the ALTER that
            ' creates the column.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE (TABLENAME, FIELDNAME) VALUES('EVENTHISTORY', 'ISWOEXPORTED')", connection, transaction)

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace intact; Throw ex
            ' would reset the trace to this line.
            Throw
        End Try

    End Sub
#End Region

#End Region

End Class
