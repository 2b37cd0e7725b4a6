Option Explicit On

Imports System.Data.OleDb
Imports DbExpression = ValleRo.DbExpression
Imports DbPropIdx = ValleRo.DbPropIdx
Imports DbValue = ValleRo.DbValue
Imports Helpers = ValleRo.Helpers
Imports DateUtilities = AldeNex.DateUtilities
Imports p = ValtaRa.Constants.Properties
Imports probs = ValtaRa.Constants.ProbInsertIDs
Imports ParentTypes = ValtaRa.Constants.ParentTypes
Imports ValtaRa.DataBaseDefinitions
Imports PrivoTia.DisplayedDimension
Imports PrivoTia.InternalDimension
Imports PrivoTia.StandardRange
Imports PrivoTia.Np_Dimension
Imports PrivoTia.ModuleDimension

Partial Public Class DbhDBConversion
    Inherits DbhBase


#Region "ConvertToVersion Methods..."

#Region "ConvertToVersion 1.21 ........"

    ''' <summary>
    ''' Updates DB Schema to Version 1.21
    ''' </summary>
    ''' <param name="connection"></param>
    ''' <param name="transaction"></param>
    Private Sub ConvertToVersion_1_21(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
        ' One StringBuilder serves every multi-part statement in the method, from the MODULEMODEL
        ' rows to the DOCUMENTS objects. It is declared before the Try so it exists for the whole
        ' body, and it holds only managed memory, so nothing has to release it. Statements that
        ' fit in one literal skip the builder and pass their text directly.
        Dim sb As New System.Text.StringBuilder
        ' Every step in this Try aborts the conversion on failure, except the index and statistics
        ' statements at the end. Those statements catch and discard their own errors.
        Try
            'ACTION
            Dim action As String = uiText.GetUniversalText("dbConv_LDAP_maintain", "Option maintain - LDAP")

            ' CODE -1070 is a fixed key, so this insert can run only once. The name comes from the
            ' UI text store with a fallback, so its length depends on the installed language. On
            ' Oracle, ACTION.NAME is widened to 64 characters only later in this method, so this
            ' value must still fit the old column width. The ? is an OLE DB positional marker,
            ' bound by position rather than by the name VALUEPARAM.
            ExecuteConversionSentenceWithParameter("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY) " &
                                   "VALUES(-1070, ?, 0,1)", "VALUEPARAM", action, connection, transaction)

            'MODULEMODEL
            SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
            ' sql holds only the INSERT prefix shared by the five MODULEMODEL rows. Both branches
            ' of the If below assign it, so it is never Nothing when the row blocks append it. It
            ' stays unchanged while sb is rebuilt for each row.
            Dim sql As String
            ' SQL Server needs EXTERNAL in brackets because it is a reserved keyword in T-SQL. The
            ' Oracle form names the column unquoted. Both strings end with the opening parenthesis
            ' of VALUES, and each row appends its values and the closing one.
            If Helpers.IsOracle() Then
                ' Each row string below supplies eight values in the order of this column list.
                ' For the first row, -940 goes to CODE, 'EXT200mC-s-IS' to MODEL, the long text to
                ' DESCRIPTION and the repeated name to COMMNAME, followed by 256, 1, 1 and 0. The
                ' trailing space of the first literal and the leading space of the second give two
                ' spaces before VALUES, and the parser ignores the extra one.
                sql = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,EXTERNAL,MANUFCODE,REMOVED) " &
                      " VALUES("
            Else
                ' Apart from the brackets, this column list must match the Oracle one word for
                ' word, because both branches share the same row value strings. Adding or moving a
                ' column in only one list would shift every value on that platform.
                sql = "INSERT INTO MODULEMODEL(CODE,MODEL,DESCRIPTION,COMMNAME,TYPECODE,[EXTERNAL],MANUFCODE,REMOVED) " &
                      " VALUES("
            End If
            ' sb is reused for every statement in this method. Each use must reset Length to 0
            ' first, or the new SQL is appended to the previous statement's text.
            sb.Length = 0
            ' With sb sends the Append calls below to the same builder, so the prefix, the row
            ' values and the closing parenthesis form one string in the order they are appended.
            With sb
                ' The prefix must come first. If the row text were appended before it, the
                ' statement would start with a bare value list and the database would reject it.
                .Append(sql)
                ' Codes -940 to -943 and -910 are referenced again by the CALMODMODEL and STDRANGE
                ' rows below. Changing a code here means changing every later string that carries
                ' it. The column list gives TYPECODE 256, EXTERNAL 1, MANUFCODE 1 and REMOVED 0
                ' for these rows.
                .Append("-940,'EXT200mC-s-IS','EXT200mC-s-IS External Pressure Module','EXT200mC-s-IS',256,1,1,0")
                ' This closes the VALUES( that ends the prefix. Without it the INSERT text is
                ' unbalanced.
                .Append(")")
            End With
            ' Each MODULEMODEL row is sent as its own statement, not as one multi-row INSERT. If
            ' the database rejects a row, the exception leaves through the outer Catch at that row
            ' and the later rows are never attempted.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            ' Cleared before the second row. Without this the builder would hold the -940 INSERT
            ' followed by the -941 INSERT as one string.
            sb.Length = 0
            ' Same three-step build as the -940 row: prefix, values, then closing parenthesis.
            With sb
                .Append(sql)
                ' MODEL, COMMNAME and the start of DESCRIPTION all carry 'EXT2C-s-IS', and the
                ' same text is the stem of the range names 'EXT2C-s-IS/g' and 'EXT2C-s-IS/abs'
                ' added further down. Renaming the model here without those range names puts the
                ' two tables out of step. The same holds for each EXT row.
                .Append("-941,'EXT2C-s-IS','EXT2C-s-IS External Pressure Module','EXT2C-s-IS',256,1,1,0")
                ' Ends the -941 value list.
                .Append(")")
            End With
            ' Runs the -941 insert. If it fails, the -940 row is already written within the
            ' transaction and -942 onward are skipped.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            ' Reset before the -942 row.
            sb.Length = 0
            ' Builds the -942 statement in the cleared builder.
            With sb
                .Append(sql)
                ' Codes step down by one from -940 to -943, and the CALMODMODEL and STDRANGE
                ' blocks follow the same order. A missing row therefore shows up when the three
                ' blocks are compared side by side.
                .Append("-942,'EXT20C-s-IS','EXT20C-s-IS External Pressure Module','EXT20C-s-IS',256,1,1,0")
                ' Ends the -942 value list.
                .Append(")")
            End With
            ' Executes the -942 insert.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            ' Reset before the -943 row.
            sb.Length = 0
            ' Builds the -943 statement.
            With sb
                .Append(sql)
                ' 'EXT160-s-IS' is the model whose range rows below carry the largest seventh
                ' values, 16000 in the /g row and 16100 in the /abs row.
                .Append("-943,'EXT160-s-IS','EXT160-s-IS External Pressure Module','EXT160-s-IS',256,1,1,0")
                ' Ends the -943 value list.
                .Append(")")
            End With
            ' Executes the -943 insert, the last of the four EXT rows.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            ' Reset before the -910 row, the fifth and last MODULEMODEL insert.
            sb.Length = 0
            ' Builds the -910 statement with the same prefix the EXT rows used.
            With sb
                .Append(sql)
                ' Unlike the four EXT rows, -910 has EXTERNAL set to 0. Its STDRANGE row below
                ' carries -90 where the EXT rows carry -70.
                .Append("-910,'NPMB','MC4 B Pressure Module','NPMB',256,0,1,0")
                ' Ends the -910 value list.
                .Append(")")
            End With
            ' Executes the -910 insert. Any further MODULEMODEL row belongs here, between the two
            ' SystemCodeGenerationSetting calls, together with these five.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            ' This restores the setting switched off before the MODULEMODEL inserts. It must run
            ' even if more rows are added above it.
            SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

            '   CALMODMODEL
            Insert_CALMODMODEL("-50,-940", connection, transaction)
            ' Each call passes two codes in one string, and the second is one of the MODULEMODEL
            ' codes inserted above. These calls therefore come after those inserts. Each of -940
            ' to -943 is paired with the same five first codes: -50, -70, -80, -90 and -900.
            Insert_CALMODMODEL("-70,-940", connection, transaction)
            ' -70 is also the second value of every EXT STDRANGE row below. Each EXT model's
            ' ranges therefore use a first code that the model is paired with in this block.
            Insert_CALMODMODEL("-80,-940", connection, transaction)
            ' -90 is paired with all four EXT models and, further down, with -910. It is the only
            ' first code that appears with all five new MODULEMODEL codes.
            Insert_CALMODMODEL("-90,-940", connection, transaction)
            ' -900 closes each group of five. Every literal keeps the form first code, comma,
            ' model code, with no spaces.
            Insert_CALMODMODEL("-900,-940", connection, transaction)

            ' Start of the -941 group. Four groups of five, plus the single -910 pair, make 21
            ' Insert_CALMODMODEL calls in all.
            Insert_CALMODMODEL("-50,-941", connection, transaction)
            Insert_CALMODMODEL("-70,-941", connection, transaction)
            Insert_CALMODMODEL("-80,-941", connection, transaction)
            Insert_CALMODMODEL("-90,-941", connection, transaction)
            Insert_CALMODMODEL("-900,-941", connection, transaction)

            ' The -942 group repeats the same five first codes in the same order as the -940 and
            ' -941 groups. A new first code has to be added to all four groups.
            Insert_CALMODMODEL("-50,-942", connection, transaction)
            Insert_CALMODMODEL("-70,-942", connection, transaction)
            Insert_CALMODMODEL("-80,-942", connection, transaction)
            Insert_CALMODMODEL("-90,-942", connection, transaction)
            Insert_CALMODMODEL("-900,-942", connection, transaction)

            ' The -943 group completes the EXT pairings: 4 models times 5 first codes gives 20
            ' calls.
            Insert_CALMODMODEL("-50,-943", connection, transaction)
            Insert_CALMODMODEL("-70,-943", connection, transaction)
            Insert_CALMODMODEL("-80,-943", connection, transaction)
            Insert_CALMODMODEL("-90,-943", connection, transaction)
            ' -900 with -943 is the twentieth and last EXT pairing. The -910 pairing follows as
            ' the twenty-first.
            Insert_CALMODMODEL("-900,-943", connection, transaction)

            ' -910 is paired only with -90, matching the -90 in its STDRANGE row further down.
            Insert_CALMODMODEL("-90,-910", connection, transaction)

            'STDRANGE
            StdRangeAdd("-940,-70,?,-2,-1,-20,20,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.01,2,0.05,2,1,0", "EXT200mC-s-IS/g", connection, transaction)
            ' Each model gets a /g row and an /abs row. In the /abs row, the seventh value is the
            ' /g seventh value plus 100: 20 to 120, 200 to 300, 2000 to 2100, and 16000 to 16100.
            ' The twenty-first value is the /g value plus 0.1: 0.01 to 0.11, 0.1 to 0.2, 1 to 1.1,
            ' and 8 to 8.1. The ninth value is 1 in the /g rows and 4 in the /abs rows.
            StdRangeAdd("-940,-70,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.11,2,0.05,2,1,0", "EXT200mC-s-IS/abs", connection, transaction)

            ' Unlike the -940 rows, the -941 to -943 and -910 rows have NULL in the twenty-third
            ' and twenty-fourth places. The -940 rows carry 0.05 and 2 there.
            StdRangeAdd("-941,-70,?,-2,-1,-100,200,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0", "EXT2C-s-IS/g", connection, transaction)
            ' The sixth value also rises by 100 from each /g row to its /abs row: -20 to 80, -100
            ' to 0, -100 to 0, and 0 to 100 for -940 to -943. The span, seventh value minus sixth,
            ' is therefore the same in both rows of a model: 40, 300, 2100 and 16000.
            StdRangeAdd("-941,-70,?,-2,-1,0,300,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.2,1,NULL,NULL,1,0", "EXT2C-s-IS/abs", connection, transaction)

            ' In every new row, the twenty-second value is the number of decimal places in the
            ' twenty-first. Here 1 gives 0, and in the /abs row below 1.1 gives 1. This matches
            ' the base error and resolution pattern the UPDATE statements below follow.
            StdRangeAdd("-942,-70,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "EXT20C-s-IS/g", connection, transaction)
            ' Values ten to twenty are the same in all nine new rows: four NULLs, then -10, 50,
            ' 15, 35, 0.001, 3 and -10. Every row ends with 1 and 0. Between rows, only the code,
            ' the sixth, seventh, ninth and twenty-first to twenty-fourth values change, plus the
            ' second value of the -910 row.
            StdRangeAdd("-942,-70,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1.1,1,NULL,NULL,1,0", "EXT20C-s-IS/abs", connection, transaction)

            ' With 8 in the twenty-first place, this row pairs it with 0 decimal places. Its sixth
            ' value, 0, makes it the only /g row whose range starts at zero. The other /g rows
            ' start at -20, -100 and -100.
            StdRangeAdd("-943,-70,?,-2,-1,0,16000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8,0,NULL,NULL,1,0", "EXT160-s-IS/g", connection, transaction)
            ' The new codes -940 to -943 and -910 all lie below -822, outside every
            ' MODULEMODELCODE range the renames further down touch (-821 to -810, -822, -721 to
            ' -711, and -710). These range names therefore stay as written here.
            StdRangeAdd("-943,-70,?,-2,-1,100,16100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8.1,1,NULL,NULL,1,0", "EXT160-s-IS/abs", connection, transaction)

            ' This is the only new range with -90 in second place, which matches the single
            ' CALMODMODEL pairing of -910 with -90. Its seventh value and base error, 120 and 0.1,
            ' are not tied to a /g row.
            StdRangeAdd("-910,-90,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0", "NPM Barometric", connection, transaction)

            ' These give the existing -920 to -923 rows with PTYPECODE 4 the same base error and
            ' resolution pairs as the new -940 to -943 /abs rows above: 0.11 with 2, 0.2 with 1,
            ' 1.1 with 1, and 8.1 with 1. Change both places together. An UPDATE that matches no
            ' row changes nothing and raises no error.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.11, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -920 AND PTYPECODE = 4", connection, transaction)
            ' The four UPDATEs match only -920 to -923. They copy the numbers of the -940 to -943
            ' /abs rows but leave those new rows themselves unchanged.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=0.2, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -921 AND PTYPECODE = 4", connection, transaction)
            ' -922 gets 1.1 with resolution 1, the same pair as the -942 /abs row.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=1.1, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -922 AND PTYPECODE = 4", connection, transaction)
            ' -923 gets 8.1 with resolution 1, the same pair as the -943 /abs row.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=8.1, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -923 AND PTYPECODE = 4", connection, transaction)

            ' In every BASEERROR update here, the resolution equals the number of decimal places
            ' in the base error: 9.05 gives 2, 3.8 gives 1, and 15.05 gives 2. The STDRANGE rows
            ' added above follow the same pattern, for example 0.01 with 2 and 8 with 0.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=9.05, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -824 AND PTYPECODE = 4", connection, transaction)
            ' In the -82x group only -824 and -823 are updated. -822 is handled by the '-IS'
            ' rename further down, and -821 and above fall in the 'INT' rename range.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=3.8, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -823 AND PTYPECODE = 4", connection, transaction)

            ' In the -18x and -16x groups, the three codes get 15.05, 9.05 and 3.8, from the
            ' lowest code to the highest. The -82x group has only the 9.05 and 3.8 steps, on -824
            ' and -823.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=15.05, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -182 AND PTYPECODE = 4", connection, transaction)
            ' -181 takes the middle value 9.05, as do -824 and -161.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=9.05, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -181 AND PTYPECODE = 4", connection, transaction)
            ' -180 takes 3.8, as do -823 and -160.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=3.8, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -180 AND PTYPECODE = 4", connection, transaction)

            ' The -16x group repeats the -18x values code for code: -162 like -182, -161 like
            ' -181, and -160 like -180.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=15.05, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -162 AND PTYPECODE = 4", connection, transaction)
            ' Same 9.05 with resolution 2 as -181.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=9.05, BASEERRORRESOLUTION = 2 WHERE MODULEMODELCODE = -161 AND PTYPECODE = 4", connection, transaction)
            ' Same 3.8 with resolution 1 as -180.
            ExecuteConversionSentence("UPDATE STDRANGE SET BASEERROR=3.8, BASEERRORRESOLUTION = 1 WHERE MODULEMODELCODE = -160 AND PTYPECODE = 4", connection, transaction)

            'Remove Clima5(DL400) DiscreteMode
            ExecuteConversionSentence("DELETE FROM STDRANGE WHERE MODULEMODELCODE = -3006", connection, transaction)

            'STDRANGE CE Modules rename PressureModules NPM and MPM
            ExecuteConversionSentence("UPDATE STDRANGE SET RANGENAME = REPLACE(RANGENAME,'INT','PM') " &
                                      "WHERE MODULEMODELCODE >= -821 AND MODULEMODELCODE <= -810", connection, transaction)

            'STDRANGE CE Modules rename IS Modules to comply new name format.
            ExecuteConversionSentence("UPDATE STDRANGE SET RANGENAME = REPLACE(RANGENAME,'-IS','') " &
                                      "WHERE MODULEMODELCODE = -822", connection, transaction)
            ' These renames are not idempotent, so the whole conversion must run only once per
            ' database. A second run turns "X/g" into "X-IS-IS/g". The REPLACE calls above also
            ' change every occurrence of 'INT' or '-IS' in a name, not just a prefix or suffix.
            ' Both code ranges are inclusive: -821 to -810 covers 12 model codes, and -721 to -711
            ' covers 11.
            ExecuteConversionSentence("UPDATE STDRANGE SET RANGENAME = REPLACE(RANGENAME,'/','-IS/') " &
                                      "WHERE MODULEMODELCODE >= -721 AND MODULEMODELCODE <= -711", connection, transaction)
            ' These name changes run before the Oracle block below widens STDRANGE.RANGENAME to 50
            ' characters. On Oracle, each lengthened name must therefore fit the width the column
            ' had before this conversion. Helpers.IsOracle is asked again here, and every branch
            ' in the method assumes it gives the same answer on each call.
            If Helpers.IsOracle() Then
                ' Oracle uses CONCAT because + is numeric there. A second run appends a second
                ' '-IS'. A null RANGENAME becomes '-IS' here, because Oracle treats null as an
                ' empty string in CONCAT. On SQL Server, NULL + '-IS' stays null under the default
                ' null-concatenation setting.
                ExecuteConversionSentence("UPDATE STDRANGE SET RANGENAME = CONCAT(RANGENAME,'-IS') " &
                                          "WHERE MODULEMODELCODE = -710", connection, transaction)
            Else
                ' This is the SQL Server form of the Oracle CONCAT above. The two branches must
                ' keep producing the same text for non-null names.
                ExecuteConversionSentence("UPDATE STDRANGE SET RANGENAME = RANGENAME + '-IS' " &
                                          "WHERE MODULEMODELCODE = -710", connection, transaction)
            End If

            'ENTITY
            sb.Length = 0
            ' The update changes only entities with ENTITYROLECODE 2 whose function is a template
            ' (TEMPLATE = 1) with EVENTCLASSCODE 2. Entities with a null FUNCCODE never match the
            ' IN list.
            With sb
                ' Both columns are set in one statement, so every matching entity receives
                ' FREQTRIG 1 and TRIGAMPLUNITCODE -2 together. Unlike the renames, running the
                ' step again writes the same values and changes nothing further.
                .Append("UPDATE ENTITY SET FREQTRIG = 1, TRIGAMPLUNITCODE = -2 ")
                ' The subquery does not refer to the outer ENTITY row, so it yields one list of
                ' template function codes. A FUNC row with a null EVENTCLASSCODE or TEMPLATE fails
                ' its equality tests and adds nothing to that list.
                .Append("WHERE (ENTITY.FUNCCODE IN (SELECT FUNCCODE FROM FUNC WHERE(FUNC.EVENTCLASSCODE = 2) AND (FUNC.TEMPLATE = 1))) ")
                ' The role test applies together with the IN test. For example, an entity with
                ' role 1 under a qualifying function keeps its old values.
                .Append("AND (ENTITY.ENTITYROLECODE = 2)")
            End With
            ' The three appended parts are joined by the trailing spaces of the first two
            ' literals. Dropping one of those spaces would fuse a keyword into the next clause.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            'CALPROCEDURE considering DRL intrinsic functions
            sb.Length = 0
            ' The inner joins drop procedures whose function has no ENTITY rows. A procedure
            ' qualifies if any one entity of its function has a quantity other than -14, not all
            ' of them. "- 14" is just -14. Entities with a null QUANTITYCODE do not count, because
            ' <> on null is never true.
            With sb
                ' Every matching procedure ends with LOOPSUPPLYCODE 1 whatever it held before. A
                ' rerun sets the same value again.
                .Append("UPDATE CALPROCEDURE SET LOOPSUPPLYCODE = 1 ")
                ' The IN subquery reads a second copy of CALPROCEDURE. Its join can return one
                ' procedure code once per qualifying entity, but IN treats repeats as one match,
                ' so each procedure row is updated once.
                .Append("WHERE CALPROCEDURE.CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE ")
                ' Joining FUNC on FUNCCODE, and then ENTITY on the same FUNCCODE, links each
                ' procedure to all entities of its function.
                .Append("INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE INNER JOIN ENTITY ON FUNC.FUNCCODE = ENTITY.FUNCCODE ")
                ' EVENTCLASSCODE < 3 accepts 2 and any lower value, which is wider than the = 2
                ' test in the ENTITY update above. For example, a template function with class 1
                ' whose entities have quantity codes -14 and 5 qualifies because of the 5.
                .Append("WHERE (FUNC.EVENTCLASSCODE < 3) AND (ENTITY.QUANTITYCODE <> - 14) AND (FUNC.TEMPLATE = 1))")
            End With
            ' A single UPDATE, so either all qualifying procedures change or, on an error, the
            ' outer Catch rethrows and none of its changes are kept by this statement.
            ExecuteConversionSentence(sb.ToString, connection, transaction)

            'Increment field lenght to varchar(64) and nvarchar(64): ACCEPTANCE, ACCURACYCLASS, ACTION, ADVANCEMENT, CALIBHIER, 
            'CATEGORY, COMMPROTOCOL, DIOMETHOD, DUEDATEMODE, ECCENTRICITYUNCERTAINTY, ENTITYROLE,
            'EVENTCLASS, INTERVALMODE, LOGDESCTEMPLATE, LOOPSUPPLY, MODULETYPE, NOLOADRESOLUTIONUNCERTAINTY,
            'PCONNECT, PMEDIUM, POINTSCALABILITY, POINTSCALE, POINTSTABILITY, POLYDEGREE, PRESSTYPE, QUANTITY,
            'REPEATTYPE, REPORTTYPE, RJMODE, SCALEMASS, SENSORFAMILY, SENSORTYPE, STARTDATEMODE, SUPERPOSMETHOD, 
            'SWERRORDIRECTION, TEMPERATURESCALE, TRANSFERFUNCTION, UNCERTAINTYATNOLOADPOINT, WAVEFORM, WIRECOUNT
            If Helpers.IsOracle() Then
                ' ACCEPTANCE
                ExecuteConversionSentence("	ALTER TABLE 	ACCEPTANCE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' ACCURACYCLASS
                ExecuteConversionSentence("	ALTER TABLE 	ACCURACYCLASS	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' ACTION
                ExecuteConversionSentence("	ALTER TABLE 	ACTION	            MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' ADVANCEMENT
                ExecuteConversionSentence("	ALTER TABLE 	ADVANCEMENT	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' CALIBHIER
                ExecuteConversionSentence("	ALTER TABLE 	CALIBHIER	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' CALIBRATOR
                ExecuteConversionSentence("	ALTER TABLE 	CALIBRATOR	        MODIFY	ASSETNUMBER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' Every length in this Oracle-only block uses CHAR semantics, so 25 means 25
                ' characters whatever the byte count. Oracle rejects a MODIFY that would shrink a
                ' column below the longest value it already holds. The tabs inside the strings are
                ' ordinary whitespace to the SQL parser.
                ExecuteConversionSentence("	ALTER TABLE 	CALIBRATOR	        MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' TRACEDOC is 64 characters in CALIBRATOR, CALMODULE and CALMODULEHISTORY alike,
                ' so a value fits whichever of the three it is copied into.
                ExecuteConversionSentence("	ALTER TABLE 	CALIBRATOR	        MODIFY	TRACEDOC	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' DOCUMENTLINKXML is widened to 2000 characters here, before the move into
                ' DOCUMENTS further down reads it.
                ExecuteConversionSentence("	ALTER TABLE 	CALIBRATOR	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' CALMODEL
                ExecuteConversionSentence("	ALTER TABLE 	CALMODEL	        MODIFY	MODEL	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' CALMODEL.DESCRIPTION and MODULEMODEL.DESCRIPTION both become 100 characters, and
                ' both MODEL columns become 50.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODEL	        MODIFY	DESCRIPTION	        VARCHAR2(	100	CHAR)", connection, transaction)
                ' Each of the 21 tables later read by ConvertDocumentLinkXMLToDocumentsTable has
                ' its DOCUMENTLINKXML set to 2000 characters in this block, before any move runs.
                ' CALMODEL is one of them. No other table's DOCUMENTLINKXML is touched here.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODEL	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' CALMODULE
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	ASSETNUMBER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' SERNO is 25 characters in every table that gets it here: CALIBRATOR, CALMODULE,
                ' CALMODULEHISTORY, DEVICE, DEVICEHISTORY and DOWNLOAD.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	TRACEDOC	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' CALLABORATORY is 64 characters here and in CALMODULEHISTORY.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	CALLABORATORY	    VARCHAR2(	64	CHAR)", connection, transaction)
                ' CONNECTIONSTRING is one of three 255-character columns in this block. The other
                ' two are the same column in CALMODULEHISTORY and PLANTSTRUCTURE.PATH. Most other
                ' long text columns get 254.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	CONNECTIONSTRING	VARCHAR2(	255	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULE	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' CALMODULEHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	ASSETNUMBER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' The CALMODULEHISTORY statements repeat the CALMODULE widths column for column:
                ' ASSETNUMBER 50, SERNO 25, TRACEDOC 64, CALLABORATORY 64, CONNECTIONSTRING 255
                ' and DOCUMENTLINKXML 2000.
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	TRACEDOC	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	CALLABORATORY	    VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	CONNECTIONSTRING	VARCHAR2(	255	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALMODULEHISTORY	MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' CALPOINT
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINT	        MODIFY	REMARK	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' USERVALUE1 to USERVALUE3 get 20 characters, and REMARK gets 64, in all four
                ' point tables here: CALPOINT, CALPOINTHISTORY, REGULARRESULTPOINT and
                ' SCALERESULTPOINT.
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINT	        MODIFY	USERVALUE1	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINT	        MODIFY	USERVALUE2	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINT	        MODIFY	USERVALUE3	        VARCHAR2(	20	CHAR)", connection, transaction)
                ' CALPOINTHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINTHISTORY	    MODIFY	REMARK	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' CALPOINTHISTORY mirrors CALPOINT exactly.
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINTHISTORY	    MODIFY	USERVALUE1	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINTHISTORY	    MODIFY	USERVALUE2	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPOINTHISTORY	    MODIFY	USERVALUE3	        VARCHAR2(	20	CHAR)", connection, transaction)
                ' CALPROCEDURE
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' CLASSIFICATION gets 10 characters. That is the smallest width in this block,
                ' shared with the ABBREVIATION columns of FUNC and MAINTENANCE, their history
                ' tables, and INFO.VERSION.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	CLASSIFICATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ' The three note columns get 512 characters each. This is the same character width
                ' as the NAME and DESCRIPTION columns of the DOCUMENTS table created further down.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	BEFORENOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	ADJUSTNOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	AFTERNOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ' The three header columns get 30 characters, as do MANUFACTUR.TELEFON and
                ' MANUFACTUR.FAX.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	USER1HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	USER2HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	USER3HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' UFTEXT1 to UFTEXT5 are set to 254 characters in every table that has them here:
                ' CALPROCEDURE, CALPROCEDUREHISTORY, CALREPEATHISTORY, DEVICE, DEVICEHISTORY,
                ' FUNC, FUNCHISTORY, POSITION and POSITIONHISTORY.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' CALIBRATIONSTRATEGY gets the same 254 as the UFTEXT columns.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDURE	    MODIFY	CALIBRATIONSTRATEGY	VARCHAR2(	254	CHAR)", connection, transaction)
                ' CALPROCEDUREHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' CALPROCEDUREHISTORY repeats every CALPROCEDURE width in the same order, then
                ' adds one column of its own.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	CLASSIFICATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	BEFORENOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	ADJUSTNOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	AFTERNOTE	        VARCHAR2(	512	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	USER1HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	USER2HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	USER3HEADER	        VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	CALIBRATIONSTRATEGY	VARCHAR2(	254	CHAR)", connection, transaction)
                ' RECOMMENDEDCALIBRATORS is widened only in CALPROCEDUREHISTORY. The CALPROCEDURE
                ' statements above have no entry for a column of that name.
                ExecuteConversionSentence("	ALTER TABLE 	CALPROCEDUREHISTORY	MODIFY	RECOMMENDEDCALIBRATORS	VARCHAR2(	2000	CHAR)", connection, transaction)
                ' CALREPEATHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	MADEBY	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' MADEBY and MADEBY2 get 50 characters each.
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	MADEBY2	            VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	CALREPEATHISTORY	MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' CATEGORY
                ExecuteConversionSentence("	ALTER TABLE 	CATEGORY	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' COMMPROTOCOL
                ExecuteConversionSentence("	ALTER TABLE 	COMMPROTOCOL	    MODIFY	PROTOCOL	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' DBLOG
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	APPLICATIONVERSION	VARCHAR2(	64	CHAR)", connection, transaction)
                ' OBJECT and OBJECTREF get 254 characters each.
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	OBJECT	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	OBJECTREF	        VARCHAR2(	254	CHAR)", connection, transaction)
                ' PERSONID 20, PERSONNAME 64 and PERSONTITLE 100 match PERSON.ID, PERSON.NAME and
                ' PERSON.TITLE below, and the three SIGNEDBY columns of SIGNATURE. A person's
                ' values therefore fit all three tables.
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	PERSONID	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	PERSONNAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	PERSONTITLE	        VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	DESCRIPTION	        VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	LOGACTION	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' TABLENAME and FIELDNAME get 64, the same as the two columns of HIDDENFIELD.
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	TABLENAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	FIELDNAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	FRIENDLYFIELDNAME	VARCHAR2(	64	CHAR)", connection, transaction)
                ' BEFOREVALUE and AFTERVALUE get 2000 characters, the largest width set anywhere
                ' in this block, so a text value from any column widened here fits in them.
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	BEFOREVALUE	        VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	AFTERVALUE	        VARCHAR2(	2000	CHAR)", connection, transaction)
                ' REVIEWEDBY gets 64, the width PERSON.NAME is given below.
                ExecuteConversionSentence("	ALTER TABLE 	DBLOG	            MODIFY	REVIEWEDBY	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' DEVICE
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	DEVID	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' STATUSUSER 50 and STATUSLOCATION 254 are set the same way in DEVICE and
                ' POSITION.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	STATUSUSER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	STATUSLOCATION	    VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' XMLTAG gets 2000 characters in four tables here: DEVICE, EVENTHISTORY, FUNC and
                ' POSITION.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	XMLTAG	            VARCHAR2(	2000	CHAR)", connection, transaction)
                ' SENSORSERIALNUMBER gets 50 here and in DEVICEHISTORY.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICE	            MODIFY	SENSORSERIALNUMBER	VARCHAR2(	50	CHAR)", connection, transaction)
                ' DEVICEHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	DEVID	            VARCHAR2(	32	CHAR)", connection, transaction)
                ' DEVICEHISTORY.DEVID, set just above, is 32 characters, while DEVICE.DEVID and
                ' DOWNLOAD.DEVID are 25. POSITIONHISTORY.POSID is likewise 32, against 25 for
                ' POSITION.POSID and DOWNLOAD.POSID.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' MODELID and MODELNAME get 80, matching MODEL.ID and MODEL.NAME below, and
                ' MANUFACTURER gets 80, matching MANUFACTUR.NAME.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELID	            VARCHAR2(	80	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELNAME	        VARCHAR2(	80	CHAR)", connection, transaction)
                ' MODELRANGE through MODELWEIGHT get 50 each, the widths that RANGE, WETPMATER,
                ' PROTEMPRANGE, ENVTEMPRANGE, ENVHUMIRANGE and WEIGHT get in MODEL.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELRANGE	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELWETPMATER	    VARCHAR2(	50	CHAR)", connection, transaction)
                ' MODELPROCESSCONNECTION gets 64, the width PCONNECT.VALUE is given below.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELPROCESSCONNECTION	VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELPROTEMPRANGE	VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELENVTEMPRANGE	VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELENVHUMIRANGE	VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MODELWEIGHT	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	MANUFACTURER	    VARCHAR2(	80	CHAR)", connection, transaction)
                ' OWNERPERSON and OWNERGROUP get 64, matching PERSON.NAME and PERSONGROUP.NAME.
                ' POSITIONHISTORY sets its two OWNER columns the same way.
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	OWNERPERSON	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	OWNERGROUP	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DEVICEHISTORY	    MODIFY	SENSORSERIALNUMBER	VARCHAR2(	50	CHAR)", connection, transaction)
                ' DIOMETHOD
                ExecuteConversionSentence("	ALTER TABLE 	DIOMETHOD	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' DOWNLOAD
                ExecuteConversionSentence("	ALTER TABLE 	DOWNLOAD	        MODIFY	SERNO	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' POSID and DEVID in DOWNLOAD are 25 characters, the same as POSITION.POSID and
                ' DEVICE.DEVID.
                ExecuteConversionSentence("	ALTER TABLE 	DOWNLOAD	        MODIFY	POSID	            VARCHAR2(	25	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	DOWNLOAD	        MODIFY	DEVID	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' AREANO gets 100 characters.
                ExecuteConversionSentence("	ALTER TABLE 	DOWNLOAD	        MODIFY	AREANO	            VARCHAR2(	100	CHAR)", connection, transaction)
                ' DUEDATEMODE
                ExecuteConversionSentence("	ALTER TABLE 	DUEDATEMODE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' ECCENTRICITYUNCERTAINTY
                ExecuteConversionSentence("	ALTER TABLE 	ECCENTRICITYUNCERTAINTY	MODIFY	VALUE	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' ENTITYROLE
                ExecuteConversionSentence("	ALTER TABLE 	ENTITYROLE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' EVENTCLASS
                ExecuteConversionSentence("	ALTER TABLE 	EVENTCLASS	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' EVENTHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	EVENTHISTORY	    MODIFY	CERTIFICATENO	    VARCHAR2(	64	CHAR)", connection, transaction)
                ' DOCUMENTLINKXML for EVENTHISTORY, one of the 21 tables read by the move further
                ' down.
                ExecuteConversionSentence("	ALTER TABLE 	EVENTHISTORY	    MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' EVENTHISTORY is the only history table whose XMLTAG is widened here.
                ExecuteConversionSentence("	ALTER TABLE 	EVENTHISTORY	    MODIFY	XMLTAG	            VARCHAR2(	2000	CHAR)", connection, transaction)
                ' FILTER
                ExecuteConversionSentence("	ALTER TABLE 	FILTER	            MODIFY	FILTERNAME	        VARCHAR2(	100	CHAR)", connection, transaction)
                ' FILTER.DESCRIPTION is the only column set to 500 characters.
                ExecuteConversionSentence("	ALTER TABLE 	FILTER	            MODIFY	DESCRIPTION	        VARCHAR2(	500	CHAR)", connection, transaction)
                ' FORMULA
                ExecuteConversionSentence("	ALTER TABLE 	FORMULA	            MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' DATA, FORMULA and REMARK all get 254. The column FORMULA shares its name with
                ' its table, and Oracle allows that.
                ExecuteConversionSentence("	ALTER TABLE 	FORMULA	            MODIFY	DATA	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FORMULA	            MODIFY	FORMULA	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FORMULA	            MODIFY	REMARK	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' FUNC
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' FUNC gets NAME 50 and ABBREVIATION 10, the same pair MAINTENANCE gets below.
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	ABBREVIATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNC	            MODIFY	XMLTAG	            VARCHAR2(	2000	CHAR)", connection, transaction)
                ' FUNCHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' FUNCHISTORY mirrors FUNC except for XMLTAG, which this block widens only in
                ' FUNC.
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	ABBREVIATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' The spaces and tab before MODIFY differ from the neighbouring lines, but the
                ' parser treats all of them as one separator.
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY     	MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	FUNCHISTORY	        MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' HIDDENFIELD
                ExecuteConversionSentence("	ALTER TABLE 	HIDDENFIELD	        MODIFY	TABLENAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' Same 64 as DBLOG.FIELDNAME.
                ExecuteConversionSentence("	ALTER TABLE 	HIDDENFIELD	        MODIFY	FIELDNAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' INFO
                ExecuteConversionSentence("	ALTER TABLE 	INFO	            MODIFY	VERSION	            VARCHAR2(	10	CHAR)", connection, transaction)
                ' INFO.VERSION gets 10 characters. DBNAME and CREATEDBY get 64, and DBDESCR gets
                ' 254.
                ExecuteConversionSentence("	ALTER TABLE 	INFO	            MODIFY	DBNAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	INFO	            MODIFY	DBDESCR	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	INFO	            MODIFY	CREATEDBY	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' INTERVALMODE
                ExecuteConversionSentence("	ALTER TABLE 	INTERVALMODE	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' LAYOUTEXPORT
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	VARIABLE1	        VARCHAR2(	128	CHAR)", connection, transaction)
                ' VARIABLE1, VARIABLE2 and EXPORTPATH get 128, a width used only in LAYOUTEXPORT.
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	VARIABLE2	        VARCHAR2(	128	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	CONSTANT1	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	CONSTANT2	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	EXPORTTYPE	        VARCHAR2(	32	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	EXPORTPATH	        VARCHAR2(	128	CHAR)", connection, transaction)
                ' EXPORTTYPE and DATEFORMAT get 32.
                ExecuteConversionSentence("	ALTER TABLE 	LAYOUTEXPORT	    MODIFY	DATEFORMAT	        VARCHAR2(	32	CHAR)", connection, transaction)
                ' LOGDESCTEMPLATE
                ExecuteConversionSentence("	ALTER TABLE 	LOGDESCTEMPLATE	    MODIFY	VALUE	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' LOOPSUPPLY
                ExecuteConversionSentence("	ALTER TABLE 	LOOPSUPPLY	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' MAINTENANCE
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCE	        MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' Same NAME 50 and ABBREVIATION 10 as FUNC.
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCE	        MODIFY	ABBREVIATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCE	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' MAINTENANCEHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCEHISTORY	MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' MAINTENANCEHISTORY mirrors MAINTENANCE column for column.
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCEHISTORY	MODIFY	ABBREVIATION	    VARCHAR2(	10	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MAINTENANCEHISTORY	MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' MANUFACTUR
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	NAME	            VARCHAR2(	80	CHAR)", connection, transaction)
                ' ADDRESS gets 100. TELEFON and FAX below get 30.
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	ADDRESS	            VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	TELEFON	            VARCHAR2(	30	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	FAX	                VARCHAR2(	30	CHAR)", connection, transaction)
                ' INTERNET and EMAIL get 64, the same as PERSON.EMAIL.
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	INTERNET	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	EMAIL	            VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MANUFACTUR	        MODIFY	CONTPERSON	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' MEASUNIT
                ExecuteConversionSentence("	ALTER TABLE 	MEASUNIT	        MODIFY	SIUNIT	            VARCHAR2(	16	CHAR)", connection, transaction)
                ' UNITNAME gets 64. SIUNIT above gets 16, the same as PRESSTYPE.ABBREVIATION.
                ExecuteConversionSentence("	ALTER TABLE 	MEASUNIT	        MODIFY	UNITNAME	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' MODEL
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	ID	                VARCHAR2(	80	CHAR)", connection, transaction)
                ' MODEL.NAME gets 80, like MODEL.ID above.
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	NAME	            VARCHAR2(	80	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	RANGE	            VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	WETPMATER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	PROTEMPRANGE	    VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	ENVTEMPRANGE	    VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	ENVHUMIRANGE	    VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	WEIGHT	            VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODEL	            MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' MODRANGE
                ExecuteConversionSentence("	ALTER TABLE 	MODRANGE	        MODIFY	RANGENAME	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' MODRANGEHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	MODRANGEHISTORY	    MODIFY	RANGENAME	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' MODULEMODEL
                ExecuteConversionSentence("	ALTER TABLE 	MODULEMODEL	        MODIFY	MODEL	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' The longest description inserted earlier, 'EXT200mC-s-IS External Pressure
                ' Module', is 37 characters, well within the 100 set here. Those rows were written
                ' before this widening, so they had to fit the earlier width.
                ExecuteConversionSentence("	ALTER TABLE 	MODULEMODEL	        MODIFY	DESCRIPTION	        VARCHAR2(	100	CHAR)", connection, transaction)
                ' COMMNAME gets 50, like MODEL. The COMMNAME values inserted above are at most 13
                ' characters, 'EXT200mC-s-IS'.
                ExecuteConversionSentence("	ALTER TABLE 	MODULEMODEL	        MODIFY	COMMNAME	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	MODULEMODEL	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' MODULETYPE
                ExecuteConversionSentence("	ALTER TABLE 	MODULETYPE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' NOLOADRESOLUTIONUNCERTAINTY
                ExecuteConversionSentence("	ALTER TABLE 	NOLOADRESOLUTIONUNCERTAINTY	MODIFY	VALUE	    VARCHAR2(	64	CHAR)", connection, transaction)
                ' OBJECTTAG
                ExecuteConversionSentence("	ALTER TABLE 	OBJECTTAG	        MODIFY	PREFIX	            VARCHAR2(	20	CHAR)", connection, transaction)
                ' PREFIX and SUFFIX get 20 characters each.
                ExecuteConversionSentence("	ALTER TABLE 	OBJECTTAG	        MODIFY	SUFFIX	            VARCHAR2(	20	CHAR)", connection, transaction)
                ' PCONNECT
                ExecuteConversionSentence("	ALTER TABLE 	PCONNECT	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' PERSON
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' PERSON.ID gets 20, the same as DBLOG.PERSONID and SIGNATURE.SIGNEDBYID.
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	ID	                VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	PASSWORD	        VARCHAR2(	28	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	TITLE	            VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	EMAIL	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' GSMNUMBER gets 50.
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	GSMNUMBER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	PERSON	            MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' PERSONGROUP
                ExecuteConversionSentence("	ALTER TABLE 	PERSONGROUP	        MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' PERSONGROUP.NAME gets 64, matching the OWNERGROUP columns of the history tables.
                ExecuteConversionSentence("	ALTER TABLE 	PERSONGROUP	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' PLANTSTRUCTURE
                ExecuteConversionSentence("	ALTER TABLE 	PLANTSTRUCTURE	    MODIFY	TAG	                VARCHAR2(	50	CHAR)", connection, transaction)
                ' PLANTSTRUCTURE.PATH gets 255. POSITIONHISTORY.PLANTSTRUCTURE gets 1000 further
                ' down, the only column set to that width.
                ExecuteConversionSentence("	ALTER TABLE 	PLANTSTRUCTURE	    MODIFY	PATH	            VARCHAR2(	255	CHAR)", connection, transaction)
                ' DESCRIPTION gets 100.
                ExecuteConversionSentence("	ALTER TABLE 	PLANTSTRUCTURE	    MODIFY	DESCRIPTION	        VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	PLANTSTRUCTURE	    MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ' PMEDIUM
                ExecuteConversionSentence("	ALTER TABLE 	PMEDIUM	            MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' POINTSCALABILITY
                ExecuteConversionSentence("	ALTER TABLE 	POINTSCALABILITY	MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' POINTSCALE
                ExecuteConversionSentence("	ALTER TABLE 	POINTSCALE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' POINTSTABILITY
                ExecuteConversionSentence("	ALTER TABLE 	POINTSTABILITY	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' POLYDEGREE
                ExecuteConversionSentence("	ALTER TABLE 	POLYDEGREE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' POSITION
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	POSID	            VARCHAR2(	25	CHAR)", connection, transaction)
                ' POSITION gets STATUSUSER 50 and STATUSLOCATION 254, the same as DEVICE.
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	STATUSUSER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	STATUSLOCATION	    VARCHAR2(	254	CHAR)", connection, transaction)
                ' NAME, LOCATION and WORKORDER get 50 here and in POSITIONHISTORY.
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	LOCATION	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	WORKORDER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' XMLTAG for POSITION, the last of the four tables that get it.
                ExecuteConversionSentence("	ALTER TABLE 	POSITION	        MODIFY	XMLTAG	            VARCHAR2(	2000	CHAR)", connection, transaction)
                ' POSITIONHISTORY
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	POSID	            VARCHAR2(	32	CHAR)", connection, transaction)
                ' POSITIONHISTORY starts with POSID at 32, wider than the 25 of POSITION.POSID.
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	LOCATION	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' PRIMMODEL, SECNDMODEL and TERTMODEL get 100 each.
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	PRIMMODEL	        VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	SECNDMODEL	        VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	TERTMODEL	        VARCHAR2(	100	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	WORKORDER	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' PLANTSTRUCTURE gets 1000 characters, the only column at that width.
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	PLANTSTRUCTURE	    VARCHAR2(	1000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	OWNERPERSON	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	OWNERGROUP	        VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	DOCUMENTLINKXML	    VARCHAR2(	2000	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	UFTEXT1	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	UFTEXT2	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	UFTEXT3	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	UFTEXT4	            VARCHAR2(	254	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	UFTEXT5	            VARCHAR2(	254	CHAR)", connection, transaction)
                ' PLANTSTRUCTUREDESCRIPTION gets 2000, the largest width in the block.
                ExecuteConversionSentence("	ALTER TABLE 	POSITIONHISTORY	    MODIFY	PLANTSTRUCTUREDESCRIPTION	VARCHAR2(	2000	CHAR)", connection, transaction)
                ' PRESSTYPE
                ExecuteConversionSentence("	ALTER TABLE 	PRESSTYPE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' ABBREVIATION gets 16, like MEASUNIT.SIUNIT.
                ExecuteConversionSentence("	ALTER TABLE 	PRESSTYPE	        MODIFY	ABBREVIATION	    VARCHAR2(	16	CHAR)", connection, transaction)
                ' QUANTITY
                ExecuteConversionSentence("	ALTER TABLE 	QUANTITY	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' REGULARRESULTPOINT
                ExecuteConversionSentence("	ALTER TABLE 	REGULARRESULTPOINT	MODIFY	USERVALUE1	        VARCHAR2(	20	CHAR)", connection, transaction)
                ' REGULARRESULTPOINT gets the same USERVALUE and REMARK widths as CALPOINT.
                ExecuteConversionSentence("	ALTER TABLE 	REGULARRESULTPOINT	MODIFY	USERVALUE2	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	REGULARRESULTPOINT	MODIFY	USERVALUE3	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	REGULARRESULTPOINT	MODIFY	REMARK	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' REPEATTYPE
                ExecuteConversionSentence("	ALTER TABLE 	REPEATTYPE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' REPORTLAYOUT
                ExecuteConversionSentence("	ALTER TABLE 	REPORTLAYOUT	    MODIFY	NAME	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' REPORTLAYOUT.DESCRIPTION gets 256, the only column set to that width.
                ExecuteConversionSentence("	ALTER TABLE 	REPORTLAYOUT	    MODIFY	DESCRIPTION	        VARCHAR2(	256	CHAR)", connection, transaction)
                ' REPORTTYPE
                ExecuteConversionSentence("	ALTER TABLE 	REPORTTYPE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' RJMODE
                ExecuteConversionSentence("	ALTER TABLE 	RJMODE	            MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' SCALEMASS
                ExecuteConversionSentence("	ALTER TABLE 	SCALEMASS	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' SCALERESULTPOINT
                ExecuteConversionSentence("	ALTER TABLE 	SCALERESULTPOINT	MODIFY	USERVALUE1	        VARCHAR2(	20	CHAR)", connection, transaction)
                ' SCALERESULTPOINT gets the same USERVALUE and REMARK widths as CALPOINT.
                ExecuteConversionSentence("	ALTER TABLE 	SCALERESULTPOINT	MODIFY	USERVALUE2	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	SCALERESULTPOINT	MODIFY	USERVALUE3	        VARCHAR2(	20	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	SCALERESULTPOINT	MODIFY	REMARK	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' SENSORFAMILY
                ExecuteConversionSentence("	ALTER TABLE 	SENSORFAMILY	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' SENSORTYPE
                ExecuteConversionSentence("	ALTER TABLE 	SENSORTYPE	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' DESCRIPTION gets 64, the same as VALUE in this table.
                ExecuteConversionSentence("	ALTER TABLE 	SENSORTYPE	        MODIFY	DESCRIPTION	        VARCHAR2(	64	CHAR)", connection, transaction)
                ' SETDESCRIPTION
                ExecuteConversionSentence("	ALTER TABLE 	SETDESCRIPTION	    MODIFY	NAME	            VARCHAR2(	50	CHAR)", connection, transaction)
                ' SETDESCRIPTION gets NAME 50 and DESCRIPTION 254.
                ExecuteConversionSentence("	ALTER TABLE 	SETDESCRIPTION	    MODIFY	DESCRIPTION	        VARCHAR2(	254	CHAR)", connection, transaction)
                ' SETTINGS
                ExecuteConversionSentence("	ALTER TABLE 	SETTINGS	        MODIFY	ID	                VARCHAR2(	100	CHAR)", connection, transaction)
                ' SIGNATURE
                ExecuteConversionSentence("	ALTER TABLE 	SIGNATURE	        MODIFY	SIGNEDBYID	        VARCHAR2(	20	CHAR)", connection, transaction)
                ' SIGNEDBYNAME gets 64 and SIGNEDBYTITLE gets 100, matching PERSON.NAME and
                ' PERSON.TITLE.
                ExecuteConversionSentence("	ALTER TABLE 	SIGNATURE	        MODIFY	SIGNEDBYNAME	    VARCHAR2(	64	CHAR)", connection, transaction)
                ExecuteConversionSentence("	ALTER TABLE 	SIGNATURE	        MODIFY	SIGNEDBYTITLE	    VARCHAR2(	100	CHAR)", connection, transaction)
                ' CERTIFICATENO gets 64, the same as EVENTHISTORY.CERTIFICATENO.
                ExecuteConversionSentence("	ALTER TABLE 	SIGNATURE	        MODIFY	CERTIFICATENO	    VARCHAR2(	64	CHAR)", connection, transaction)
                ' SIGNSTATUS
                ExecuteConversionSentence("	ALTER TABLE 	SIGNSTATUS	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' STARTDATEMODE
                ExecuteConversionSentence("	ALTER TABLE 	STARTDATEMODE	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' STDRANGE
                ExecuteConversionSentence("	ALTER TABLE 	STDRANGE	        MODIFY	RANGENAME	        VARCHAR2(	50	CHAR)", connection, transaction)
                ' SUPERPOSMETHOD
                ExecuteConversionSentence("	ALTER TABLE 	SUPERPOSMETHOD	    MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' SWERRORDIRECTION
                ExecuteConversionSentence("	ALTER TABLE 	SWERRORDIRECTION	MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' TEMPERATURESCALE
                ExecuteConversionSentence("	ALTER TABLE 	TEMPERATURESCALE	MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' TRANSFERFUNCTION
                ExecuteConversionSentence("	ALTER TABLE 	TRANSFERFUNCTION	MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' UNCERTAINTYATNOLOADPOINT
                ExecuteConversionSentence("	ALTER TABLE 	UNCERTAINTYATNOLOADPOINT	MODIFY	VALUE	    VARCHAR2(	64	CHAR)", connection, transaction)
                ' WAVEFORM
                ExecuteConversionSentence("	ALTER TABLE 	WAVEFORM	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
                ' WIRECOUNT
                ExecuteConversionSentence("	ALTER TABLE 	WIRECOUNT	        MODIFY	VALUE	            VARCHAR2(	64	CHAR)", connection, transaction)
            End If
            'Create DOCUMENTS Table
            If Helpers.IsOracle() Then
                ' On Oracle, CREATE TABLE is DDL, and Oracle commits the open transaction
                ' implicitly around every DDL statement. The ALTER TABLE block above has already
                ' done this, so on Oracle the ACTION, MODULEMODEL, STDRANGE, ENTITY and
                ' CALPROCEDURE changes are committed before this point, and the passed transaction
                ' cannot roll them back. On SQL Server these steps stay inside the transaction.
                sb.Length = 0
                ' Four Oracle objects are built in dependency order: the parent table, DOCUMENTS
                ' with its foreign key to it, the sequence, and the trigger that reads the
                ' sequence. Each later object would fail to create if an earlier one were missing.
                With sb
                    ' VALUE gets 64 characters. The longest name registered below,
                    ' 'CALPROCEDUREHISTORY', is 19.
                    .Append("CREATE TABLE DOCUMENTPARENTTABLE (CODE NUMBER(10), VALUE VARCHAR2(64 CHAR), REMOVED NUMBER(3), ")
                    ' The primary key on CODE rejects a second parent row with the same code, so
                    ' each InsertDocumentParent call below must pass a distinct number.
                    .Append("CONSTRAINT PK_DOCUMENTPARENTTABLE PRIMARY KEY(CODE))")
                End With
                ' If this CREATE fails, for example because the table already exists, the
                ' exception aborts the conversion before DOCUMENTS is attempted.
                ExecuteConversionSentence(sb.ToString, connection, transaction)

                ' Reset before the DOCUMENTS statement.
                sb.Length = 0
                With sb
                    ' Same layout as the SQL Server DOCUMENTS table below: NUMBER(10) for int,
                    ' NUMBER(3) for tinyint, and BLOB for image. VARCHAR2 with CHAR counts
                    ' characters, matching the character lengths of nvarchar(512).
                    .Append("CREATE TABLE DOCUMENTS (CODE NUMBER(10), PARENTCODE NUMBER(10), PARENTTYPECODE NUMBER(10), ")
                    ' NAME and DESCRIPTION get 512 characters each, the same as the CALPROCEDURE
                    ' note columns.
                    .Append("DESCRIPTION VARCHAR2(512 CHAR), NAME VARCHAR2(512 CHAR), STOREDFILE BLOB, ")
                    ' NUMBER(3) holds -999 to 999, while the SQL Server tinyint columns hold 0 to
                    ' 255. The two platforms therefore accept different ranges for these flags.
                    .Append("SENDTOCALIBRATOR NUMBER(3), FILESTOREDINDATABASE NUMBER(3), ")
                    ' The primary key is declared as a named table constraint, PK_DOCUMENTS. The
                    ' SQL Server form declares it inline without a name.
                    .Append("CONSTRAINT PK_DOCUMENTS PRIMARY KEY(CODE), ")
                    ' The foreign key has the same name, FK_DOCUMENTS_PARENTTYPE, on both
                    ' platforms.
                    .Append("CONSTRAINT FK_DOCUMENTS_PARENTTYPE FOREIGN KEY(PARENTTYPECODE) REFERENCES DOCUMENTPARENTTABLE(CODE))")
                End With
                ' Creates DOCUMENTS. It must run after DOCUMENTPARENTTABLE, which its foreign key
                ' references.
                ExecuteConversionSentence(sb.ToString, connection, transaction)
                ' Reset before the sequence statement.
                sb.Length = 0
                With sb
                    ' NOCYCLE with CACHE 20 gives unique codes that can skip values, for example
                    ' cached numbers lost on an instance restart. CODE is NUMBER(10), so an insert
                    ' fails once the sequence passes 9,999,999,999, far below MAXVALUE 1.0E28.
                    .Append("CREATE SEQUENCE S_DOCUMENTS INCREMENT BY 1 START WITH 1 ")
                    ' START WITH 1 and MINVALUE 1 make the first DOCUMENTS code 1, as
                    ' IDENTITY(1,1) does on SQL Server. CODE as NUMBER(10) can hold up to
                    ' 9,999,999,999, while the SQL Server int column stops at 2,147,483,647.
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE ")
                    ' NOORDER means that, across several instances of a clustered database,
                    ' numbers need not be handed out in request order. Codes stay unique but may
                    ' not follow insert order.
                    .Append("CACHE 20 NOORDER")
                End With
                ' Creates the sequence. It must exist before the trigger, whose body names it.
                ExecuteConversionSentence(sb.ToString, connection, transaction)
                ' Reset before the trigger statement.
                sb.Length = 0
                With sb
                    ' The trigger always overwrites :new.CODE with the next sequence value, so any
                    ' CODE given in an INSERT into DOCUMENTS on Oracle is ignored. Code that needs
                    ' the new key must read it back, not assume the value it sent. The body must
                    ' end with "END;" because the statement is PL/SQL.
                    .Append("CREATE TRIGGER DOCUMENTS BEFORE ")
                    ' The trigger is named DOCUMENTS, like its table. Oracle keeps trigger names
                    ' apart from table names, so the two names do not clash.
                    .Append("INSERT ON DOCUMENTS ")
                    ' FOR EACH ROW fires once per inserted row, so a multi-row INSERT gets a
                    ' separate sequence value for each row.
                    .Append("FOR EACH ROW BEGIN ")
                    ' :new is the row being inserted, and selecting from dual fetches one sequence
                    ' value into its CODE.
                    .Append("select S_DOCUMENTS.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ' On a second run this CREATE TRIGGER would fail because the name is taken, since
                ' there is no OR REPLACE. The CREATE TABLE above would already have failed first.
                ExecuteConversionSentence(sb.ToString, connection, transaction)
            Else
                ' DOCUMENTPARENTTABLE is created first on both platforms because DOCUMENTS
                ' declares a foreign key to it. That reference fails if the parent table does not
                ' yet exist.
                sb.Length = 0
                ' VALUE as nvarchar(64) counts characters, as the Oracle VARCHAR2(64 CHAR) does.
                ' The primary key is declared inline without a name, so SQL Server generates one,
                ' unlike the named PK_DOCUMENTPARENTTABLE on Oracle.
                sb.Append("CREATE TABLE DOCUMENTPARENTTABLE (CODE int PRIMARY KEY, VALUE nvarchar(64), REMOVED tinyint)")
                ' Creates the parent table on SQL Server. It must run before DOCUMENTS, whose
                ' foreign key names it.
                ExecuteConversionSentence(sb.ToString, connection, transaction)

                sb.Length = 0
                With sb
                    ' IDENTITY(1,1) means DOCUMENTS inserts on SQL Server must leave CODE out. An
                    ' explicit CODE is rejected unless IDENTITY_INSERT is switched on. This
                    ' mirrors the Oracle trigger, which also assigns CODE itself.
                    .Append("CREATE TABLE DOCUMENTS (CODE int IDENTITY(1,1) PRIMARY KEY, PARENTCODE int, PARENTTYPECODE int ")
                    ' Only PARENTTYPECODE is checked by a foreign key. PARENTCODE has none, so the
                    ' database itself does not ensure the parent row exists. Both columns are
                    ' nullable. NOT FOR REPLICATION exempts replication agents from the check, and
                    ' ordinary inserts are still checked.
                    .Append("CONSTRAINT FK_DOCUMENTS_PARENTTYPE FOREIGN KEY REFERENCES DOCUMENTPARENTTABLE(CODE) NOT FOR REPLICATION, ")
                    ' The FOREIGN KEY clause above has no comma before it, so it is a column
                    ' constraint attached to PARENTTYPECODE. Its trailing comma then starts
                    ' DESCRIPTION. image holds up to 2,147,483,647 bytes per value.
                    .Append("DESCRIPTION nvarchar(512), NAME nvarchar(512), STOREDFILE image, ")
                    ' The closing parenthesis ends the column list. The two flag columns are
                    ' tinyint, holding 0 to 255.
                    .Append("SENDTOCALIBRATOR tinyint, FILESTOREDINDATABASE tinyint)")
                End With
                ' Creates DOCUMENTS on SQL Server. A failure here aborts the conversion before the
                ' parent rows are inserted.
                ExecuteConversionSentence(sb.ToString, connection, transaction)
            End If

            'Populate DOCUMENTPARENT Table
            InsertDocumentParent(1, "POSITION", connection, transaction)
            ' DOCUMENTPARENTTABLE has no sequence, trigger or IDENTITY, so codes 1 to 21 are set
            ' here explicitly. The DOCUMENTS foreign key rejects any PARENTTYPECODE that is not
            ' one of these 21 codes. These rows must therefore exist before any document row is
            ' written below.
            InsertDocumentParent(2, "DEVICE", connection, transaction)
            ' FUNC is code 3. Every code here is a literal, so the numbering depends only on these
            ' calls, not on any row order in the database.
            InsertDocumentParent(3, "FUNC", connection, transaction)
            InsertDocumentParent(4, "CALPROCEDURE", connection, transaction)
            InsertDocumentParent(5, "CALIBRATOR", connection, transaction)
            ' CALMODULE is code 6. Its history table, CALMODULEHISTORY, gets code 20.
            InsertDocumentParent(6, "CALMODULE", connection, transaction)
            InsertDocumentParent(7, "MANUFACTUR", connection, transaction)
            InsertDocumentParent(8, "CALMODEL", connection, transaction)
            InsertDocumentParent(9, "MODULEMODEL", connection, transaction)
            ' MODEL gets code 10, separate from MODULEMODEL at 9.
            InsertDocumentParent(10, "MODEL", connection, transaction)
            InsertDocumentParent(11, "PERSON", connection, transaction)
            InsertDocumentParent(12, "PERSONGROUP", connection, transaction)
            InsertDocumentParent(13, "PLANTSTRUCTURE", connection, transaction)
            ' MAINTENANCE, code 14, is the last live table. Codes 15 to 21 are history tables.
            InsertDocumentParent(14, "MAINTENANCE", connection, transaction)
            ' Each live table with a history table in this list appears in both halves: POSITION 1
            ' and 16, DEVICE 2 and 17, FUNC 3 and 18, CALPROCEDURE 4 and 19, CALMODULE 6 and 20,
            ' and MAINTENANCE 14 and 21. EVENTHISTORY at 15 has no live counterpart here.
            InsertDocumentParent(15, "EVENTHISTORY", connection, transaction)
            InsertDocumentParent(16, "POSITIONHISTORY", connection, transaction)
            InsertDocumentParent(17, "DEVICEHISTORY", connection, transaction)
            InsertDocumentParent(18, "FUNCHISTORY", connection, transaction)
            InsertDocumentParent(19, "CALPROCEDUREHISTORY", connection, transaction)
            InsertDocumentParent(20, "CALMODULEHISTORY", connection, transaction)
            ' MAINTENANCEHISTORY takes the last code, 21. A new parent type needs a new code here,
            ' plus a matching move call and a matching clear call in the same relative position.
            InsertDocumentParent(21, "MAINTENANCEHISTORY", connection, transaction)

            'Move DocumentLinks from XML file to DOCUMENTS Table
            ConvertDocumentLinkXMLToDocumentsTable("POSITION", "POSCODE", ParentTypes.Position, connection, transaction)
            ' Every move runs before any DOCUMENTLINKXML field is cleared. Clearing a table first
            ' would leave nothing to move for it. The second argument varies per table: POSCODE,
            ' DEVCODE, FUNCCODE, MAINTCODE, EVENTCODE for all history tables, and CODE for the
            ' rest. Keep the table name, that column and the ParentTypes member aligned with the
            ' name registered for the same table above.
            ConvertDocumentLinkXMLToDocumentsTable("DEVICE", "DEVCODE", ParentTypes.Device, connection, transaction)
            ' DEVICE rows are identified by DEVCODE.
            ConvertDocumentLinkXMLToDocumentsTable("FUNC", "FUNCCODE", ParentTypes.Func, connection, transaction)
            ' From CALPROCEDURE through PLANTSTRUCTURE the key column is CODE. Among the live
            ' tables, only POSITION, DEVICE, FUNC and MAINTENANCE pass a table-specific column
            ' name.
            ConvertDocumentLinkXMLToDocumentsTable("CALPROCEDURE", "CODE", ParentTypes.CalProcedure, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("CALIBRATOR", "CODE", ParentTypes.Calibrator, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("CALMODULE", "CODE", ParentTypes.CalModule, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("MANUFACTUR", "CODE", ParentTypes.Manufactur, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("CALMODEL", "CODE", ParentTypes.CalModel, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("MODULEMODEL", "CODE", ParentTypes.ModuleModel, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("MODEL", "CODE", ParentTypes.Model, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("PERSON", "CODE", ParentTypes.Person, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("PERSONGROUP", "CODE", ParentTypes.PersonGroup, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("PLANTSTRUCTURE", "CODE", ParentTypes.PlantStructure, connection, transaction)
            ' MAINTENANCE passes MAINTCODE, the last of the table-specific key names.
            ConvertDocumentLinkXMLToDocumentsTable("MAINTENANCE", "MAINTCODE", ParentTypes.Maintenance, connection, transaction)
            ' From EVENTHISTORY on, every history table passes EVENTCODE. Several of the SQL
            ' Server statistics below are also built on EVENTCODE columns of history tables.
            ConvertDocumentLinkXMLToDocumentsTable("EVENTHISTORY", "EVENTCODE", ParentTypes.EventHistory, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("POSITIONHISTORY", "EVENTCODE", ParentTypes.PositionHistory, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("DEVICEHISTORY", "EVENTCODE", ParentTypes.DeviceHistory, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("FUNCHISTORY", "EVENTCODE", ParentTypes.FuncHistory, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("CALPROCEDUREHISTORY", "EVENTCODE", ParentTypes.CalProcedureHistory, connection, transaction)
            ConvertDocumentLinkXMLToDocumentsTable("CALMODULEHISTORY", "EVENTCODE", ParentTypes.CalModuleHistory, connection, transaction)
            ' Last of the 21 moves. The clears below start only after this call returns.
            ConvertDocumentLinkXMLToDocumentsTable("MAINTENANCEHISTORY", "EVENTCODE", ParentTypes.MaintenanceHistory, connection, transaction)

            'Clear tables DocumentLinkXML Field
            ClearDocumentLinkXMLField("POSITION", connection, transaction)
            ' This runs only after all 21 tables have been moved. Moving these calls above the
            ' move block would drop the stored links. The list must cover the same 21 tables as
            ' the moves and the DOCUMENTPARENTTABLE rows.
            ClearDocumentLinkXMLField("DEVICE", connection, transaction)
            ' The clears follow the same table order as the parent codes and the moves, so the
            ' three lists can be compared line by line.
            ClearDocumentLinkXMLField("FUNC", connection, transaction)
            ClearDocumentLinkXMLField("CALPROCEDURE", connection, transaction)
            ClearDocumentLinkXMLField("CALIBRATOR", connection, transaction)
            ClearDocumentLinkXMLField("CALMODULE", connection, transaction)
            ClearDocumentLinkXMLField("MANUFACTUR", connection, transaction)
            ClearDocumentLinkXMLField("CALMODEL", connection, transaction)
            ClearDocumentLinkXMLField("MODULEMODEL", connection, transaction)
            ClearDocumentLinkXMLField("MODEL", connection, transaction)
            ClearDocumentLinkXMLField("PERSON", connection, transaction)
            ClearDocumentLinkXMLField("PERSONGROUP", connection, transaction)
            ClearDocumentLinkXMLField("PLANTSTRUCTURE", connection, transaction)
            ClearDocumentLinkXMLField("MAINTENANCE", connection, transaction)
            ClearDocumentLinkXMLField("EVENTHISTORY", connection, transaction)
            ClearDocumentLinkXMLField("POSITIONHISTORY", connection, transaction)
            ClearDocumentLinkXMLField("DEVICEHISTORY", connection, transaction)
            ClearDocumentLinkXMLField("FUNCHISTORY", connection, transaction)
            ClearDocumentLinkXMLField("CALPROCEDUREHISTORY", connection, transaction)
            ClearDocumentLinkXMLField("CALMODULEHISTORY", connection, transaction)
            ' Last of the 21 clears, one for each parent code from 1 to 21.
            ClearDocumentLinkXMLField("MAINTENANCEHISTORY", connection, transaction)

            'REPORTEXCLUDE
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALIBRATOR' AND FIELDNAME = 'INTERVALUNITCODE'", connection, transaction)
            ' Each delete removes only the exact TABLENAME and FIELDNAME pair. If the row is
            ' absent, nothing changes. The literals are compared with =, so they must keep the
            ' exact spelling stored in REPORTEXCLUDE.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALMODULE' AND FIELDNAME = 'INTERVALUNITCODE'", connection, transaction)
            ' The sixteen CALPROCEDURE field names that start here are in alphabetical order and
            ' are repeated, in the same order, for CALPROCEDUREHISTORY below.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'ACCEPTANCECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'DELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'ECCENTRICITYUNCERTAINTYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'ERRORTYPECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'INTERVALMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'INTERVALUNITCODE'", connection, transaction)
            ' LOOPSUPPLYCODE is also the column the CALPROCEDURE update earlier sets to 1.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'LOOPSUPPLYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SCALEACCURICYCLASSCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SCALEMASSCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'STARTDATEMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SWFINALRAMPDELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SWPRESCANPOINTDELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SWRESETERRDIRCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SWSETERRDIRCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'SWTRAVELTIMEUNITCODE'", connection, transaction)
            ' Last of the 16 CALPROCEDURE deletes.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDURE' AND FIELDNAME = 'UNCERTATNOLOADPOINTCODE'", connection, transaction)

            ' First of the 16 CALPROCEDUREHISTORY deletes. They mirror the CALPROCEDURE list field
            ' for field.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'ACCEPTANCECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'DELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'ECCENTRICITYUNCERTAINTYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'ERRORTYPECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'INTERVALMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'INTERVALUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'LOOPSUPPLYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SCALEACCURICYCLASSCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SCALEMASSCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'STARTDATEMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SWFINALRAMPDELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SWPRESCANPOINTDELAYUNITCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SWRESETERRDIRCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SWSETERRDIRCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'SWTRAVELTIMEUNITCODE'", connection, transaction)
            ' Last of the CALPROCEDUREHISTORY deletes.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'CALPROCEDUREHISTORY' AND FIELDNAME = 'UNCERTATNOLOADPOINTCODE'", connection, transaction)

            ' ENTITY and ENTITYHISTORY each lose the same nine field names, CATEGORYCODE to
            ' WIRECOUNTCODE, in alphabetical order.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'CATEGORYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'DIOMCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'EXTWIRECOUNTCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'PTYPECODE'", connection, transaction)
            ' QUANTITYCODE is the ENTITY column that the CALPROCEDURE update compares with -14.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'QUANTITYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'RJMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'TEMPSCALECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'WAVEFORMCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITY' AND FIELDNAME = 'WIRECOUNTCODE'", connection, transaction)

            ' First of the nine ENTITYHISTORY deletes, in the same order as ENTITY.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'CATEGORYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'DIOMCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'EXTWIRECOUNTCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'PTYPECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'QUANTITYCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'RJMODECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'TEMPSCALECODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'WAVEFORMCODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'ENTITYHISTORY' AND FIELDNAME = 'WIRECOUNTCODE'", connection, transaction)

            ' FUNC and FUNCHISTORY each lose two field names, REPEATABILITYFORMULACODE and
            ' TRANSFCODE.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'FUNC' AND FIELDNAME = 'REPEATABILITYFORMULACODE'", connection, transaction)
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'FUNC' AND FIELDNAME = 'TRANSFCODE'", connection, transaction)

            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'FUNCHISTORY' AND FIELDNAME = 'REPEATABILITYFORMULACODE'", connection, transaction)
            ' This is the 56th and last REPORTEXCLUDE delete: 2 for CALIBRATOR and CALMODULE, 16
            ' for each procedure table, 9 for each entity table, and 2 for each function table.
            ExecuteConversionSentence("DELETE FROM REPORTEXCLUDE WHERE TABLENAME = 'FUNCHISTORY' AND FIELDNAME = 'TRANSFCODE'", connection, transaction)

            'Create new recommended statistics.
            If Helpers.IsOracle() Then
                ' Oracle requires double quotes here, because an unquoted identifier must start
                ' with a letter and these names start with an underscore. Quoted names are also
                ' case-sensitive, so a later DROP INDEX must repeat the exact quoted name. The
                ' empty Catch ignores every failure, including a name that already exists or an
                ' identical column list that is already indexed. A re-run therefore leaves these
                ' indexes as they were.
                Try
                    ' The table part of the name is shortened to keep it at 29 characters, within
                    ' Oracle's traditional 30-byte identifier limit. The SQL Server index on the
                    ' same table below spells the table name out in full.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_REGULAVGERESULT_12"" ON REGULARAVERAGERESULT " &
                                                " (  AVERAGEREPEATCODE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                ' POSITION gets two Oracle indexes that both end in POSID. They differ in the
                ' leading column: PLANTCODE here and POSCODE in the next one.
                Try
                    ' Its key, (PLANTCODE, POSID), is the same as that of the SQL Server index
                    ' with the long POSITION name below.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_POSITION_12"" ON POSITION" &
                                                " (  PLANTCODE,  POSID ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' Its key, (POSCODE, POSID), is the same as that of the second long-named SQL
                    ' Server POSITION index.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_POSITION_13"" ON POSITION" &
                                                " (  POSCODE,  POSID ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' COMPUTE STATISTICS in each Oracle statement asks Oracle to gather index
                    ' statistics while the index is built.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_JOINT_12"" ON JOINT " &
                                                " (  JOINTSTATUS,  POSCODE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' (FUNCCODE, POSCODE) is exactly the key of the SQL Server _dta_index_FUNC_12,
                    ' and here the names agree across platforms too.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_FUNC_12"" ON FUNC " &
                                                " (  FUNCCODE,  POSCODE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' (FUNCCODE, ENTITYROLECODE) are the two ENTITY columns the ENTITY update
                    ' above filters on.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_ENTITY_12"" ON ENTITY " &
                                                " (  FUNCCODE,  ENTITYROLECODE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' This name and _dta_index_CALREPEATAVERAGE_12 are each 30 characters, the
                    ' longest of the Oracle index names here. The six key columns follow the same
                    ' order as the SQL Server index of the same name.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_CALREPEATHISTORY_12"" ON CALREPEATHISTORY " &
                                                "(  EVENTCODE,  TEMPUNCODE,  ENVPUNITCODE,  SAVEDBYCODE,  ASFOUND,  REPEATNO ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' The four key columns follow the same order as the SQL Server
                    ' _dta_index_CALREPEATAVERAGE_12.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_CALREPEATAVERAGE_12"" ON CALREPEATAVERAGE " &
                                                " (  EVENTCODE,  TEMPUNCODE,  ENVPUNITCODE,  ASFOUND ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' Oracle gets two indexes on CALPROCEDURE with the same two columns in
                    ' opposite order. SQL Server gets only one, named _dta_index_CALPROCEDURE_12
                    ' but keyed (ISACTIVE, FUNCCODE). The same index name therefore has a
                    ' different leading column on each platform.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_CALPROCEDURE_12"" ON CALPROCEDURE " &
                                                " (  FUNCCODE,  ISACTIVE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

                Try
                    ' This second CALPROCEDURE index leads with ISACTIVE, so its key is the one
                    ' that SQL Server gives _dta_index_CALPROCEDURE_12.
                    ExecuteConversionSentence("CREATE INDEX ""_dta_index_CALPROCEDURE_13"" ON CALPROCEDURE " &
                                                " (  ISACTIVE,  FUNCCODE ) COMPUTE STATISTICS" _
                                                , connection, transaction)
                Catch
                End Try

            Else 'SQL
                ' Every SQL Server statistic and index below sits in its own Try with an empty
                ' Catch. A name that already exists, or any other failure, is ignored and the next
                ' statement still runs. None of these steps can stop the conversion.
                Try
                    ' A CREATE STATISTICS object has no index behind it. SQL Server keeps a
                    ' histogram on the first listed column and density figures for each leading
                    ' prefix. For (CODE, EVENTCODE) that means a histogram on CODE and densities
                    ' for (CODE) and for (CODE, EVENTCODE).
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1557580587_1_2 ON CALPOINTHISTORY(CODE, EVENTCODE)",
                                             connection, transaction)
                Catch
                End Try

                Try
                    ' With EVENTCODE first, this object's histogram is on EVENTCODE, and its
                    ' prefixes are (EVENTCODE), (EVENTCODE, REPEATTYPECODE) and all three columns.
                    ' None of these is a prefix of the object above.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1557580587_2_12_1 ON CALPOINTHISTORY(EVENTCODE, REPEATTYPECODE, CODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' DROP_EXISTING = OFF makes creation fail when an index of this name already
                    ' exists, so on a re-run both this form and the fallback fail, and the errors
                    ' are swallowed. If the full statement with INCLUDE and options is rejected
                    ' for any reason, the fallback still creates an index on the same key columns
                    ' without the included columns.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALPROCEDURE_12 " &
                        "ON CALPROCEDURE (ISACTIVE ASC, FUNCCODE ASC ) " &
                         "INCLUDE ( DUEDATE) WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]",
                           connection, transaction)
                Catch
                    ' The fallback keeps only the key columns and the PRIMARY filegroup. If it
                    ' fails too, the index is skipped silently and the conversion continues.
                    Try
                        ' The fallback uses the same index name as the first attempt, so at most
                        ' one of the two forms can exist.
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALPROCEDURE_12 " &
                             "ON CALPROCEDURE (ISACTIVE ASC, FUNCCODE ASC ) ON [PRIMARY]", connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' (FUNCCODE, NAME) leads with FUNCCODE. The index above has FUNCCODE only as
                    ' its second key column.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1291151645_2_3 ON CALPROCEDURE(FUNCCODE, NAME)",
                                           connection, transaction)
                Catch
                End Try

                Try
                    ' The histogram here is on ASSIGNEDTOCODE. The next object adds EVENTCODE in
                    ' front of the same three columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1659152956_50_37_29 " &
                                              "ON CALPROCEDUREHISTORY(ASSIGNEDTOCODE, DELAYUNITCODE, INTERVALUNITCODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' Putting EVENTCODE first moves the histogram to EVENTCODE. The prefixes of
                    ' the two objects therefore do not overlap.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1659152956_1_50_37_29 " &
                                              "ON CALPROCEDUREHISTORY(EVENTCODE, ASSIGNEDTOCODE, DELAYUNITCODE, INTERVALUNITCODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' The INCLUDE list names many CALREPEATAVERAGE columns. If any of them is
                    ' renamed or missing, the full statement fails and only the key-only fallback
                    ' index gets created.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALREPEATAVERAGE_12 " &
                                                    "ON CALREPEATAVERAGE  (  EVENTCODE ASC,  TEMPUNCODE ASC,  ENVPUNITCODE ASC,  ASFOUND ASC ) " &
                                                    "INCLUDE ( CODE, MAXERROR, CALPASSED, AVERAGESPANERROR, AVERAGEZEROERROR, MAXIMUMHYSTERESIS, MAXIMUMNONLINEARITY, " &
                                                    "ICALIBTEMP, OCALIBTEMP, RJTEMP, DEVTEMP, ENVTEMP, ENVHUMI, ENVPRESSURE, INPUTUNCERTAINTYVARIABLE1, " &
                                                    "INPUTUNCERTAINTYVARIABLE2, INPUTUNCERTAINTYVARIABLE3, INPUTUNCERTAINTYVARIABLE4, " &
                                                    "OUTPUTUNCERTAINTYVARIABLE1, OUTPUTUNCERTAINTYVARIABLE2, OUTPUTUNCERTAINTYVARIABLE3, OUTPUTUNCERTAINTYVARIABLE4, ENVTEMPAFTER) " &
                                                     "WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY] " _
                                                    , connection, transaction)
                Catch
                    ' The key-only fallback keeps the same four key columns in the same order as
                    ' the full attempt.
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALREPEATAVERAGE_12 " &
                                                    "ON CALREPEATAVERAGE  (  EVENTCODE ASC,  TEMPUNCODE ASC,  ENVPUNITCODE ASC,  ASFOUND ASC ) ON [PRIMARY] " _
                                                    , connection, transaction)
                    Catch
                    End Try

                End Try

                Try
                    ' (ASFOUND, EVENTCODE) takes the first and fourth key columns of the index
                    ' above in reverse order, so its histogram is on ASFOUND rather than
                    ' EVENTCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2059154381_3_2 ON CALREPEATAVERAGE(ASFOUND, EVENTCODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' The four columns are the index key as a set, but they start with TEMPUNCODE,
                    ' which gives a histogram on that column.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2059154381_15_18_2_3 " &
                                              "ON CALREPEATAVERAGE(TEMPUNCODE, ENVPUNITCODE, EVENTCODE, ASFOUND)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' The INCLUDE list covers many CALREPEATHISTORY columns, including UFTEXT1 to
                    ' UFTEXT5. If any listed column is missing or renamed, creation drops to the
                    ' key-only fallback below.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALREPEATHISTORY_12 " &
                                                "ON CALREPEATHISTORY  (  EVENTCODE ASC,  TEMPUNCODE ASC,  ENVPUNITCODE ASC,  SAVEDBYCODE ASC,  ASFOUND ASC,  REPEATNO ASC ) " &
                                                    "INCLUDE ( CODE, REPEATTIME, MADEBY, MADEBY2, SAVETIME, SWSETPOINT, SWRESETPOINT, MAXERROR, SWMAXSETERR, SWMAXRESETERR, " &
                                                    "CALPASSED, AVERAGESPANERROR, AVERAGEZEROERROR, MAXIMUMHYSTERESIS, MAXIMUMNONLINEARITY, SWMAXIMUMDEADBAND, " &
                                                    "SWMINIMUMDEADBAND, SWAVERAGEDEADBAND, SWSTDDEVDEADBAND, SWMAXIMUMSETPOINT, SWMINIMUMSETPOINT, " &
                                                    "SWAVERAGESETPOINT, SWSTDDEVSETPOINT, SWMAXIMUMRESETPOINT, SWMINIMUMRESETPOINT, SWAVERAGERESETPOINT, " &
                                                    "SWSTDDEVRESETPOINT, SWAVGSETERROR, SWAVGRESETERROR, SWMAXPOSSETERR, SWMAXNEGSETERR, SWMAXPOSRESETERR, " &
                                                    "SWMAXNEGRESETERR, SAVESOURCECODE, ICALIBTEMP, OCALIBTEMP, RJTEMP, DEVTEMP, ENVTEMP, ENVHUMI, ENVPRESSURE, " &
                                                    "ISVALIDREPEAT, WORKTIMEUSED, UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, " &
                                                    "UFBOOLEAN4, UFBOOLEAN5, INPUTUNCERTAINTYVARIABLE1, INPUTUNCERTAINTYVARIABLE2, INPUTUNCERTAINTYVARIABLE3, " &
                                                    "INPUTUNCERTAINTYVARIABLE4, OUTPUTUNCERTAINTYVARIABLE1, OUTPUTUNCERTAINTYVARIABLE2, OUTPUTUNCERTAINTYVARIABLE3, " &
                                                    "OUTPUTUNCERTAINTYVARIABLE4, SWSTDDEVOFAVERAGESETPOINT, SWSTDDEVOFAVERAGERESETPOINT, SWSTDDEVOFAVERAGEDEADBAND, " &
                                                    "SCAREPEATABILITYSTDDEVIATION, SCAMINIMUMWEIGHTSTDDEVIATION, SCAMINIMUMWEIGHTUNCERTAINTY, ENVTEMPAFTER, REPEATTYPECODE) " &
                                                     "WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY] " _
                                                    , connection, transaction)
                Catch
                    ' The fallback keeps the six key columns only, in the same order.
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_CALREPEATHISTORY_12 " &
                                            "ON CALREPEATHISTORY  (  EVENTCODE ASC,  TEMPUNCODE ASC,  ENVPUNITCODE ASC,  SAVEDBYCODE ASC,  ASFOUND ASC,  REPEATNO ASC ) ON [PRIMARY] " _
                                            , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' Histogram on TEMPUNCODE, with prefixes (TEMPUNCODE), (TEMPUNCODE,
                    ' ENVPUNITCODE) and all three columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1589580701_44_47_2 " &
                        "ON CALREPEATHISTORY(TEMPUNCODE, ENVPUNITCODE, EVENTCODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on EVENTCODE, with SAVEDBYCODE and TEMPUNCODE as the later prefix
                    ' columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1589580701_2_8_44 " &
                                              "ON CALREPEATHISTORY(EVENTCODE, SAVEDBYCODE, TEMPUNCODE)",
                                            connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on ASFOUND, followed by REPEATNO and EVENTCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1589580701_3_4_2 " &
                        "ON CALREPEATHISTORY(ASFOUND, REPEATNO, EVENTCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' All six key columns of the CALREPEATHISTORY index appear here, reordered to
                    ' start with SAVEDBYCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1589580701_8_44_47_2_3_4 " &
                                              "ON CALREPEATHISTORY(SAVEDBYCODE, TEMPUNCODE, ENVPUNITCODE, EVENTCODE, ASFOUND, REPEATNO)",
                                            connection, transaction)
                Catch
                End Try

                'Création de statistiques
                Try
                    ' A five-column object on DEVICE, with its histogram on DEVID and density for
                    ' each longer prefix up to ISACTIVE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1605580758_2_1_9_4_3 " &
                        "ON DEVICE(DEVID, DEVCODE, SERNO, STATUS, ISACTIVE)",
                        connection, transaction)
                Catch
                End Try

                Try
                    ' INCLUDE (CODE) adds CODE only at the leaf level of the index, not to its
                    ' key.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_ENTITY_12 " &
                                                "ON ENTITY  (  FUNCCODE ASC,  ENTITYROLECODE ASC ) " &
                                                "INCLUDE ( CODE) WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY] " _
                                                , connection, transaction)
                Catch
                    ' The key-only fallback keeps FUNCCODE and ENTITYROLECODE.
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_ENTITY_12 " &
                                                "ON ENTITY  (  FUNCCODE ASC,  ENTITYROLECODE ASC ) ON [PRIMARY] " _
                                                , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' Histogram on ENTITYROLECODE, the same column that the ENTITY update filters
                    ' on in the live table.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1845581613_4_2 " &
                        "ON ENTITYHISTORY(ENTITYROLECODE, EVENTCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Four columns starting with CODE. The next object puts EVENTCODE in front of
                    ' the same four.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1845581613_1_18_13_4 " &
                        "ON ENTITYHISTORY(CODE, EXTSTYPECODE, STYPECODE, ENTITYROLECODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Leading with EVENTCODE gives a histogram on that column, with the other four
                    ' as later prefix columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1845581613_2_1_18_13_4 " &
                        "ON ENTITYHISTORY(EVENTCODE, CODE, EXTSTYPECODE, STYPECODE, ENTITYROLECODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on EVENTTIME, paired with POSFUNCCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1397580017_7_2 " &
                        "ON EVENTHISTORY(EVENTTIME, POSFUNCCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The same two columns plus EVENTCODE, led by POSFUNCCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1397580017_2_1_7 " &
                        "ON EVENTHISTORY(POSFUNCCODE, EVENTCODE, EVENTTIME)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The two literals join as ")WITH" with no space between them. T-SQL accepts
                    ' this because the parenthesis already separates the tokens.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_FUNC_12 " &
                                                "ON FUNC (FUNCCODE ASC, POSCODE ASC )" &
                                                "WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]" _
                                                , connection, transaction)
                Catch
                    Try
                        ' The key-only fallback keeps FUNCCODE and POSCODE.
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_FUNC_12 " &
                                                "ON FUNC (FUNCCODE ASC, POSCODE ASC ) ON [PRIMARY]" _
                                                , connection, transaction)
                    Catch
                    End Try

                End Try

                Try
                    ' Histogram on UFBOOLEAN1, with FUNCCODE as the second prefix column.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1893581784_26_1 " &
                        "ON FUNC(UFBOOLEAN1, FUNCCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The literals also join as ")WITH" here, which T-SQL accepts.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_JOINT_12 " &
                                                    "ON JOINT  (  JOINTSTATUS ASC,  POSCODE ASC )" &
                                                    "WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]" _
                                                , connection, transaction)
                Catch
                    Try
                        ' The key-only fallback keeps JOINTSTATUS and POSCODE.
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_JOINT_12 " &
                                                    "ON JOINT  (  JOINTSTATUS ASC,  POSCODE ASC ) ON [PRIMARY]" _
                                                , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' This object has the same column list as the key of _dta_index_JOINT_12
                    ' above. SQL Server keeps a separate statistics object under each name.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2053582354_6_1 " &
                        "ON JOINT(JOINTSTATUS, POSCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' JOINTSTATUS with DEVCODE. The next object pairs it with POSFUNCCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2053582354_6_3 " &
                        "ON JOINT(JOINTSTATUS, DEVCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' JOINTSTATUS with POSFUNCCODE. Each of the three JOINT pairs leads with
                    ' JOINTSTATUS.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2053582354_6_2 " &
                        "ON JOINT(JOINTSTATUS, POSFUNCCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on DEVCODE, with POSCODE and JOINTSTATUS as later prefix columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2053582354_3_1_6 " &
                        "ON JOINT(DEVCODE, POSCODE, JOINTSTATUS)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on POSFUNCCODE, followed by DEVFUNCCODE and JOINTSTATUS.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_2053582354_2_4_6 " &
                        "ON JOINT(POSFUNCCODE, DEVFUNCCODE, JOINTSTATUS)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' This SQL Server index uses the same key columns as the Oracle index
                    ' "_dta_index_POSITION_12", but under a different name. Code that looks
                    ' indexes up by name must handle each platform separately.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K16_K2_1_3_4_8 " &
                                                    "ON POSITION  (  PLANTCODE ASC,  POSID ASC ) " &
                                                    "INCLUDE ( POSCODE, ISACTIVE, STATUS, NAME) WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]" _
                                                , connection, transaction)
                Catch
                    ' The fallback reuses the long name, so either attempt leaves an index under
                    ' the same name.
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K16_K2_1_3_4_8 " &
                                                    "ON POSITION  (  PLANTCODE ASC,  POSID ASC ) ON [PRIMARY]" _
                                                , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' POSCODE is part of this key, so it is not in the INCLUDE list. The index
                    ' above, keyed on PLANTCODE, includes it.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K1_K2_3_4_8 " &
                                                "ON POSITION  (  POSCODE ASC,  POSID ASC ) " &
                                                "INCLUDE ( ISACTIVE, STATUS, NAME) WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]" _
                                                , connection, transaction)
                Catch
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K1_K2_3_4_8 " &
                                                "ON POSITION  (  POSCODE ASC,  POSID ASC ) ON [PRIMARY]" _
                                                , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' Histogram on POSID, with POSCODE as the second prefix column.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_2_1 " &
                        "ON POSITION(POSID, POSCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on POSID again, this time paired with PLANTCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_2_16 " &
                        "ON POSITION(POSID, PLANTCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on POSCODE, with PLANTCODE and POSID as later prefix columns.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_1_16_2 " &
                        "ON POSITION(POSCODE, PLANTCODE, POSID)",
                               connection, transaction)
                Catch
                End Try

                'Création de statistiques
                Try
                    ' Histogram on POSID in POSITIONHISTORY, paired with EVENTCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1765581328_2_1 " &
                        "ON POSITIONHISTORY(POSID, EVENTCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The included columns are the same on a re-run, but DROP_EXISTING = OFF still
                    ' makes the statement fail if the index already exists. Both attempts then
                    ' fail silently.
                    ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_REGULARAVERAGERESULT_12 " &
                                                "ON REGULARAVERAGERESULT  (  AVERAGEREPEATCODE ASC ) " &
                                                "INCLUDE ( CODE, INPUT, INPUTRESOL, IMODULEUNCERTAINTY, OUTPUT, OUTPUTRESOL, OMODULEUNCERTAINTY, ERRCALC, " &
                                                    "ABSOLUTEERROR, ERRORVALUE, POINTPASSED, EXPANDEDUNCERTAINTY, STDDEVIATION, ABSOLUTESTDDEVIATION, " &
                                                    "ABSOLUTESTDDEVIATIONOFAVERAGE) WITH (SORT_IN_TEMPDB = OFF, DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) " &
                                                    "ON [PRIMARY]" _
                                                , connection, transaction)
                Catch
                    ' The key-only fallback keeps the single key column, AVERAGEREPEATCODE.
                    Try
                        ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_REGULARAVERAGERESULT_12 " &
                                                "ON REGULARAVERAGERESULT  (  AVERAGEREPEATCODE ASC ) ON [PRIMARY]" _
                                                , connection, transaction)
                    Catch
                    End Try
                End Try

                Try
                    ' Histogram on CODE, paired with REPEATCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1973582069_1_2 " &
                        "ON REGULARRESULTPOINT(CODE, REPEATCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on REPEATCODE, followed by OCALMODULECODE and OCALIBRATORCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1973582069_2_16_15 " &
                        "ON REGULARRESULTPOINT(REPEATCODE, OCALMODULECODE, OCALIBRATORCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on OCALMODULECODE. The four columns are the output and input
                    ' module and calibrator codes.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1973582069_16_15_8_7 " &
                        "ON REGULARRESULTPOINT(OCALMODULECODE, OCALIBRATORCODE, ICALMODULECODE, ICALIBRATORCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The same calibrator and module columns as above, led by OCALIBRATORCODE,
                    ' with REPEATCODE added.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1973582069_15_7_2_16 " &
                        "ON REGULARRESULTPOINT(OCALIBRATORCODE, ICALIBRATORCODE, REPEATCODE, OCALMODULECODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' One of two six-column statistics here, alongside the CALREPEATHISTORY
                    ' object. Its histogram is on OCALMODULECODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1973582069_16_8_2_15_7_1 " &
                        "ON REGULARRESULTPOINT(OCALMODULECODE, ICALMODULECODE, REPEATCODE, OCALIBRATORCODE, ICALIBRATORCODE, CODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The first of six SIGNATURE objects. This one has a histogram on POSCODE,
                    ' paired with SIGNVERSION.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_2_7 " &
                        "ON SIGNATURE(POSCODE, SIGNVERSION)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on SIGNVERSION, followed by CODE and ISAPPROVED.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_7_1_9 " &
                        "ON SIGNATURE(SIGNVERSION, CODE, ISAPPROVED)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on CODE, followed by POSCODE and SIGNSTATUSCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_1_2_8 " &
                        "ON SIGNATURE(CODE, POSCODE, SIGNSTATUSCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on ISAPPROVED, followed by SIGNVERSION and POSCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_9_7_2 " &
                        "ON SIGNATURE(ISAPPROVED, SIGNVERSION, POSCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' Histogram on CODE again, this time followed by EVENTCODE and SIGNSTATUSCODE.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_1_4_8 " &
                        "ON SIGNATURE(CODE, EVENTCODE, SIGNSTATUSCODE)",
                               connection, transaction)
                Catch
                End Try

                Try
                    ' The last statistics object. Its histogram is on POSCODE, followed by CODE,
                    ' SIGNVERSION and ISAPPROVED.
                    ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1989582126_2_1_7_9 " &
                        "ON SIGNATURE(POSCODE, CODE, SIGNVERSION, ISAPPROVED)",
                               connection, transaction)
                Catch
                End Try
            End If

            ' This is reached only when every step above has either succeeded or had its error
            ' swallowed by the index and statistics blocks.
            _updateProgressBar(22)
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace.
            ' This Catch adds no handling of its own.
            Throw
        End Try

    End Sub


#End Region


#End Region

End Class
