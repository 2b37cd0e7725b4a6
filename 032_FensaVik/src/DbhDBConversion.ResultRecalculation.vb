Imports System.Data.OleDb
Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region " Private methods "

    ''' <summary>
    ''' Upgrades the schema to 1.16, then recalculates stored results. The caller's transaction
    ''' is committed partway through, after the schema and reference-data steps. A new
    ''' transaction is then begun on the same connection for the recalculation. The parameter is
    ''' ByVal, so that new transaction reaches the caller only through Me._transaction. The
    ''' caller must commit or roll back that field, not the object it passed in. If the
    ''' recalculation fails later, everything before the commit is already permanent.
    ''' </summary>
    Private Sub ConvertToVersion_1_16(connection As OleDbConnection, transaction As OleDbTransaction)
        Try
            ' One builder is reused for every multi-part statement. Each use starts with
            ' sql.Length = 0 so text from the previous statement never leaks in.
            Dim sql As New Text.StringBuilder

            ' Monitor - Function range error numbering conflict
            '   Delete all standard FlukeRanges if un-modified but data exist in database
            '   Modify the name of the standard FlukeRanges that are modified but data exist in database

            'SmV and standard Fluke ranges (-2000)
            STDRANGE_DeleteFlukeRange(-2002, connection, transaction) ' 22.0
            ' Codes -2002 through -2028 form one contiguous run. Each code gets a delete call
            ' followed immediately by a modify call. Keep that pairing and order when adding a
            ' code.
            STDRANGE_ModifyFlukeRange(-2002, connection, transaction)
            ' The delete for a code always runs before its modify. On the non-Oracle branch both
            ' calls share the caller's transaction. On Oracle, whatever they wrote is committed by
            ' the first ALTER TABLE further down, because Oracle commits pending work before each
            ' DDL statement.
            STDRANGE_DeleteFlukeRange(-2003, connection, transaction) ' 33.0
            ' Each helper receives only the numeric code plus the caller's connection and
            ' transaction. The text after each delete call is a label for readers and reaches
            ' neither method.
            STDRANGE_ModifyFlukeRange(-2003, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2004, connection, transaction) ' 33.1
            STDRANGE_ModifyFlukeRange(-2004, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2005, connection, transaction) ' 33.2
            STDRANGE_ModifyFlukeRange(-2005, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2006, connection, transaction) ' 35.0
            STDRANGE_ModifyFlukeRange(-2006, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2007, connection, transaction) ' 35.1-a
            STDRANGE_ModifyFlukeRange(-2007, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2008, connection, transaction) ' 35.1-h
            STDRANGE_ModifyFlukeRange(-2008, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2009, connection, transaction) ' 40.0
            STDRANGE_ModifyFlukeRange(-2009, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2010, connection, transaction) ' 45.0
            STDRANGE_ModifyFlukeRange(-2010, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2011, connection, transaction) ' 45.1
            STDRANGE_ModifyFlukeRange(-2011, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2012, connection, transaction) ' 45.2
            STDRANGE_ModifyFlukeRange(-2012, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2013, connection, transaction) ' 45.3
            STDRANGE_ModifyFlukeRange(-2013, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2014, connection, transaction) ' 45.4
            STDRANGE_ModifyFlukeRange(-2014, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2015, connection, transaction) ' 75.0
            STDRANGE_ModifyFlukeRange(-2015, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2016, connection, transaction) ' 75.1
            STDRANGE_ModifyFlukeRange(-2016, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2017, connection, transaction) ' PV8000
            STDRANGE_ModifyFlukeRange(-2017, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2018, connection, transaction) ' PV9000-ch
            STDRANGE_ModifyFlukeRange(-2018, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2019, connection, transaction) ' PV9000-sw
            STDRANGE_ModifyFlukeRange(-2019, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2020, connection, transaction) ' T1600-a
            STDRANGE_ModifyFlukeRange(-2020, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2021, connection, transaction) ' T1600-h
            STDRANGE_ModifyFlukeRange(-2021, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2022, connection, transaction) ' T1900-pa
            STDRANGE_ModifyFlukeRange(-2022, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2023, connection, transaction) ' T1900-pr
            STDRANGE_ModifyFlukeRange(-2023, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2024, connection, transaction) ' TotalFlow
            STDRANGE_ModifyFlukeRange(-2024, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2025, connection, transaction) ' TS10000-a
            STDRANGE_ModifyFlukeRange(-2025, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2026, connection, transaction) ' TS10000-h
            STDRANGE_ModifyFlukeRange(-2026, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2027, connection, transaction) ' Temp p 2.0
            STDRANGE_ModifyFlukeRange(-2027, connection, transaction)
            STDRANGE_DeleteFlukeRange(-2028, connection, transaction) ' Temp p 4.0
            ' The run ends at -2028. Every range code from -2002 on has gone through both methods
            ' before any STDRANGE row is renumbered below.
            STDRANGE_ModifyFlukeRange(-2028, connection, transaction)

            sql.Length = 0
            ' Only STDRANGE rows whose module model code is exactly -900 are renumbered to
            ' -9000. After the first run no -900 rows remain, so repeating the statement
            ' changes nothing.
            sql.Append("UPDATE STDRANGE SET STDRANGE.MODULEMODELCODE = -9000 WHERE STDRANGE.MODULEMODELCODE = -900")
            ' This renumbering runs after all the range pairs, so STDRANGE_DeleteFlukeRange and
            ' STDRANGE_ModifyFlukeRange see MODULEMODELCODE values as they stood before it. Moving
            ' it above the pairs would change what those calls see.
            ExecuteConversionSentence(sql.ToString, connection, transaction)

            ' Drop the FKs of the tables referred by EVENTHISTORY - to avoid being blocked.
            ' We will creater new tables having FK to EVENTHISTORY after the following.
            If ValleRo.Helpers.IsOracle Then

                ' Oracle only. Every constraint dropped in this block is added back below
                ' under the identical name, so the two lists must stay matched. A drop without
                ' its add leaves the column unchecked, and an add without its drop fails
                ' because the name is still taken. Oracle runs each ALTER TABLE as DDL with
                ' its own implicit commit, so the transaction passed in cannot undo these
                ' drops.
                ExecuteConversionSentence("ALTER TABLE ACTIONLINK DROP CONSTRAINT FK_ACTIONLINK_ACTION", connection, transaction)
                ' Each DROP must name a constraint that exists under exactly this name, and Oracle
                ' raises an error for an unknown one. Whether such an error ends the conversion
                ' depends on ExecuteConversionSentence, because this method passes each statement
                ' on and reads no result back.
                ExecuteConversionSentence("ALTER TABLE ACTIONLINK DROP CONSTRAINT FK_ACTIONLINK_PERSONGROUP", connection, transaction)

                ' CALIBRATOR's three keys point at CALIBHIER, CALMODEL and MEASUNIT, as the
                ' matching ADD statements show. INTERVALUNIT is a MEASUNIT key despite its name.
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR DROP CONSTRAINT FK_CALIBRATOR_CALIBHIER", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR DROP CONSTRAINT FK_CALIBRATOR_CALMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR DROP CONSTRAINT FK_CALIBRATOR_INTERVALUNIT", connection, transaction)

                ' CALMODMODEL pairs a CALMODEL with a MODULEMODEL. Both keys are dropped now and
                ' come back unchanged on CALMODELCODE and MODMODELCODE.
                ExecuteConversionSentence("ALTER TABLE CALMODMODEL DROP CONSTRAINT FK_CALMODMODEL_CALMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODMODEL DROP CONSTRAINT FK_CALMODMODEL_MODULEMODEL", connection, transaction)

                ' CALMODULE loses five keys here. Keys on other tables that point at CALMODULE, in
                ' MODRANGE, RECOMMODULE, REGULARRESULTPOINT and SWITCHRESULTPOINT, are dropped
                ' under those tables' names further down.
                ExecuteConversionSentence("ALTER TABLE CALMODULE DROP CONSTRAINT FK_CALMODULE_CALIBRATOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE DROP CONSTRAINT FK_CALMODULE_COMMPROTOCOL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE DROP CONSTRAINT FK_CALMODULE_INTERVALUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE DROP CONSTRAINT FK_CALMODULE_MODULEMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE DROP CONSTRAINT FK_CALMODULE_REFERENCESENSOR", connection, transaction)

                ' Oracle names here are cut to at most 30 characters, which is why many end
                ' mid-word (EVENTHISTO, EVENTHISTOR). A DROP must use the stored name exactly
                ' as truncated, and any name added to these lists must stay within that
                ' length.
                ExecuteConversionSentence("ALTER TABLE CALMODULEHISTORY DROP CONSTRAINT FK_CALMODULEHISTORY_EVENTHISTO", connection, transaction)
                ' While this key is gone, CALPOINT.CALPROCCODE is unchecked. The ADD further down
                ' validates every existing row at once.
                ExecuteConversionSentence("ALTER TABLE CALPOINT DROP CONSTRAINT FK_CALPOINT_CALPROCEDURE", connection, transaction)
                ' The suffix is EVENTHISTOR here but EVENTHISTO on CALMODULEHISTORY. FK_ plus
                ' CALPOINTHISTORY_ takes 19 characters, which leaves 11 letters within the
                ' 30-character limit, while FK_CALMODULEHISTORY_ takes 20 and leaves 10.
                ExecuteConversionSentence("ALTER TABLE CALPOINTHISTORY DROP CONSTRAINT FK_CALPOINTHISTORY_EVENTHISTOR", connection, transaction)

                ' CALPOINTMODULE's two keys reference CALPOINT and RECOMMODULE. The second one is
                ' the key whose name says IOMODULE.
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE DROP CONSTRAINT FK_CALPOINTMODULE_CALPOINT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE DROP CONSTRAINT FK_CALPOINTMODULE_IOMODULE", connection, transaction)
                ' CALPO and RECOM are what remains after the 30-character cut. FK_ plus
                ' CALPOINTMODULEHISTORY_ already uses 25 characters, leaving five. The ADD
                ' statements show these keys reference CALPOINTHISTORY and RECOMMODULEHISTORY.
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_CALPO", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY DROP CONSTRAINT FK_CALPOINTMODULEHISTORY_RECOM", connection, transaction)

                ' CALPROCEDURE has 18 keys dropped here, and the same 18 names are re-added
                ' further down. Its ADD list also holds a nineteenth key,
                ' FK_CALPROCEDURE_FUNCTION, which has no drop.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_ACCEPTANCE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_ADVANCEMENT", connection, transaction)
                ' ASSIGNEDTO is a PERSON key on ASSIGNEDTOCODE. CERTIFICATE and EXCEPTIONREPOR
                ' both reference REPORTLAYOUT.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_ASSIGNEDTO", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_CERTIFICATE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_DELAYUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_DUEDATEMODE", connection, transaction)
                ' ERRORTYPE references FORMULA. Until it is re-added, CALPROCEDURE.ERRORTYPECODE
                ' is unchecked, and it is back in place before the FORMULA rows are deleted.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_ERRORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_EXCEPTIONREPOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_INTERVALMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_INTERVALUNIT", connection, transaction)
                ' FK_CALPROCEDURE_ is 16 characters, so this suffix is cut to 14 letters,
                ' POINTSCALABILI. The ADD shows it guards SCALABILITYCODE against
                ' POINTSCALABILITY.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_POINTSCALABILI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_POINTSCALE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_STARTDATEMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_SUPERPOSMETHOD", connection, transaction)
                ' Of the four SW keys, the prescan delay unit and the travel-time unit reference
                ' MEASUNIT. The set and reset error directions reference SWERRORDIRECTION.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_SWPRESCANPOINT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_SWRESETERRORDI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_SWSETERRORDIRE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE DROP CONSTRAINT FK_CALPROCEDURE_SWTRAVELTIMEUN", connection, transaction)

                ' CALPROCEDUREHISTORY has 19 drops, matched by 19 adds: the CALPROCEDURE keys
                ' without FUNC, plus EVENTHI. FK_CALPROCEDUREHISTORY_ takes 23 characters, so only
                ' seven letters of each suffix survive. That is why two pairs collide and need the
                ' _1 suffix.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_ACCEPTA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_ADVANCE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_ASSIGNE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_CERTIFI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_DELAYUN", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_DUEDATE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_ERRORTY", connection, transaction)
                ' EVENTHI is this table's EVENTHISTORY key, on EVENTCODE.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_EVENTHI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_EXCEPTI", connection, transaction)
                ' FK_CALPROCEDUREHISTORY_INTERVA is the INTERVALUNITCODE key and INTER_1 is
                ' the INTERVALMODECODE key. The _1 suffix only keeps the two truncated names
                ' apart.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_INTERVA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_INTER_1", connection, transaction)
                ' POINTSC is the SCALABILITYCODE key and POINT_1 is the POINTSCALECODE key.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_POINTSC", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_POINT_1", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_STARTDA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_SUPERPO", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_SWPRESC", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_SWRESET", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_SWSETER", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY DROP CONSTRAINT FK_CALPROCEDUREHISTORY_SWTRAVE", connection, transaction)

                ' In CALREPEATHISTORY, ENVPRESSUN and TEMPUNIT reference MEASUNIT, SAVEDBY
                ' references PERSON and EVENTHISTO references EVENTHISTORY. Its IERRORCONST and
                ' OERRORCONST columns are dropped later, after these keys are back.
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP CONSTRAINT FK_CALREPEATHISTORY_ENVPRESSUN", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP CONSTRAINT FK_CALREPEATHISTORY_EVENTHISTO", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP CONSTRAINT FK_CALREPEATHISTORY_SAVEDBY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP CONSTRAINT FK_CALREPEATHISTORY_TEMPUNIT", connection, transaction)

                ' DEVICE's person and group keys sit on OWNERPERSONCODE and OWNERGROUPCODE.
                ' POSITION and PLANTSTRUCTURE use the same owner columns.
                ExecuteConversionSentence("ALTER TABLE DEVICE DROP CONSTRAINT FK_DEVICE_MODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE DEVICE DROP CONSTRAINT FK_DEVICE_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE DEVICE DROP CONSTRAINT FK_DEVICE_PERSONGROUP", connection, transaction)

                ' This name is not truncated. FK_DEVICEHISTORY_EVENTHISTORY is 29 characters, one
                ' under the limit.
                ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY DROP CONSTRAINT FK_DEVICEHISTORY_EVENTHISTORY", connection, transaction)

                ' ENTITY has 15 drops. Its ADD list has 16 because FK_ENTITY_FUNC is new.
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_CATEGORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_DIOMETHOD", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_ENTITYROLE", connection, transaction)
                ' EXTSENSORTYPE and SENSORTYPE both reference the SENSORTYPE table, on
                ' EXTSTYPECODE and STYPECODE.
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_EXTSENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_EXTWIRECOUNT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_PRESSTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_QUANTITY", connection, transaction)
                ' RANGEUNIT, RJUNIT and TRIGAMPLUNIT all reference MEASUNIT.
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_RANGEUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_RJMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_RJUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_SENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_TEMPERATURESCALE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_TRIGAMPLUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_WAVEFORM", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY DROP CONSTRAINT FK_ENTITY_WIRECOUNT", connection, transaction)

                ' ENTITYHISTORY has 17 drops and 17 adds. Unlike ENTITY, it gets no FUNC key.
                ' CALREPEATHIST links a history entity to its repeat through REPEATCODE.
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_CALREPEATHIST", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_CATEGORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_DIOMETHOD", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_ENTITYROLE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_EVENTHISTORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_EXTSENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_EXTWIRECOUNT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_PRESSTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_QUANTITY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_RANGEUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_RJMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_RJUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_SENSORTYPE", connection, transaction)
                ' TEMPERATURESC is the truncated TEMPERATURESCALE key, re-added on TEMPSCALECODE.
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_TEMPERATURESC", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_TRIGAMPLUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_WAVEFORM", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY DROP CONSTRAINT FK_ENTITYHISTORY_WIRECOUNT", connection, transaction)

                ' EVENTHISTORY's own key to EVENTCLASS is dropped too, and it is re-added with
                ' the others.
                ExecuteConversionSentence("ALTER TABLE EVENTHISTORY DROP CONSTRAINT FK_EVENTHISTORY_EVENTCLASS", connection, transaction)

                ' These are FUNC's own five keys. FUNC's key column is FUNCCODE, and every new key
                ' on another table that points at FUNC references that column.
                ExecuteConversionSentence("ALTER TABLE FUNC DROP CONSTRAINT FK_FUNC_DEVICE", connection, transaction)
                ' FUNC and EVENTHISTORY both keep a key to EVENTCLASS on EVENTCLASSCODE.
                ExecuteConversionSentence("ALTER TABLE FUNC DROP CONSTRAINT FK_FUNC_EVENTCLASS", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC DROP CONSTRAINT FK_FUNC_POLYDEGREE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC DROP CONSTRAINT FK_FUNC_POSITION", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC DROP CONSTRAINT FK_FUNC_TRANSFERFUNCTION", connection, transaction)

                ' The constraint names on FUNCHISTORY begin FK_FUNCTIONHISTORY_, not
                ' FK_FUNCHISTORY_. The new repeatability key on this table uses the other prefix,
                ' FK_FUNCHISTORY_FORMULA, so a search by one prefix misses the other.
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY DROP CONSTRAINT FK_FUNCTIONHISTORY_EVENTHISTOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY DROP CONSTRAINT FK_FUNCTIONHISTORY_POLYDEGREE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY DROP CONSTRAINT FK_FUNCTIONHISTORY_TRANSFERFUN", connection, transaction)

                ' JOINT's existing keys reference DEVICE(DEVCODE) and POSITION(POSCODE). Its two
                ' FUNC keys are new and have no drop.
                ExecuteConversionSentence("ALTER TABLE JOINT DROP CONSTRAINT FK_JOINT_DEVICE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE JOINT DROP CONSTRAINT FK_JOINT_POSITION", connection, transaction)

                ' MAINTENANCE references DEVICE and POSITION. MAINTENANCEPROCEDURE in turn
                ' references MAINTENANCE through MAINTCODE.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCE DROP CONSTRAINT FK_MAINTENANCE_DEVICE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MAINTENANCE DROP CONSTRAINT FK_MAINTENANCE_POSITION", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MAINTENANCEHISTORY DROP CONSTRAINT FK_MAINTENANCEHISTORY_EVENTHIS", connection, transaction)

                ' INTERV is the MEASUNIT key on INTERVALUNITCODE, and MAINTE is the MAINTENANCE
                ' key on MAINTCODE.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDURE DROP CONSTRAINT FK_MAINTENANCEPROCEDURE_INTERV", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDURE DROP CONSTRAINT FK_MAINTENANCEPROCEDURE_MAINTE", connection, transaction)
                ' The unsuffixed MAINTENANCEPROCEDUREHISTORY name is the INTERVALUNITCODE key.
                ' HISTO_1 is the EVENTCODE key.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDUREHISTORY DROP CONSTRAINT FK_MAINTENANCEPROCEDUREHISTORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDUREHISTORY DROP CONSTRAINT FK_MAINTENANCEPROCEDUREHISTO_1", connection, transaction)

                ' MAINTENANCERESULT keys on EVENTHISTORY through EVENTCODE, like the history
                ' tables.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCERESULT DROP CONSTRAINT FK_MAINTENANCERESULT_EVENTHIST", connection, transaction)

                ' MEASUNIT is the parent of many keys in this block. Its own key to QUANTITY is
                ' dropped here as well and re-added on QUANTITYCODE.
                ExecuteConversionSentence("ALTER TABLE MEASUNIT DROP CONSTRAINT FK_MEASUNIT_QUANTITY", connection, transaction)
                ' MODEL has two keys: MANUFACTUR on MANUFCODE and PCONNECT on PCONCODE.
                ExecuteConversionSentence("ALTER TABLE MODEL DROP CONSTRAINT FK_MODEL_MANUFACTUR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODEL DROP CONSTRAINT FK_MODEL_PCONNECT", connection, transaction)

                ' MODRANGE has 15 drops and 15 adds. SPECFORMULA references FORMULA, so it is one
                ' of the keys that are back in place before the FORMULA delete.
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_CALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_DIOMETHOD", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_EXTSENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_EXTWIRECOUNT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_PRESSTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_QUANTITY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_RANGEUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_RJMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_RJUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_SENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_SPECFORMULA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_SUPERPOSMETHOD", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_TEMPERATURESCALE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_TEMPUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE DROP CONSTRAINT FK_MODRANGE_WIRECOUNT", connection, transaction)

                ' The MODRANGEHISTORY key uses the shortened prefix FK_MODRNGHISTORY_ rather than
                ' a cut at 30 characters. Searching for FK_MODRANGEHISTORY finds nothing.
                ExecuteConversionSentence("ALTER TABLE MODRANGEHISTORY DROP CONSTRAINT FK_MODRNGHISTORY_EVENTHISTORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODULEMODEL DROP CONSTRAINT FK_MODULEMODEL_MODULETYPE", connection, transaction)
                ' PARAMETERVALUE references ENTITY. PARAMETERVALUEHISTORY references ENTITYHISTORY
                ' through ENTITYHISTORYCODE.
                ExecuteConversionSentence("ALTER TABLE PARAMETERVALUE DROP CONSTRAINT FK_PARAMETERVALUE_ENTITY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PARAMETERVALUEHISTORY DROP CONSTRAINT FK_PARAMETERVALUEHISTORY_ENTIT", connection, transaction)
                ' PASSWORDHISTORY and PERSONLINK both key on PERSON through PERSONCODE.
                ExecuteConversionSentence("ALTER TABLE PASSWORDHISTORY DROP CONSTRAINT FK_PASSWORDHISTORY_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PERSON DROP CONSTRAINT FK_PERSON_PUBLICKEYHISTORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PERSONLINK DROP CONSTRAINT FK_PERSONLINK_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PERSONLINK DROP CONSTRAINT FK_PERSONLINK_PERSONGROUP", connection, transaction)
                ' PLANTSTRUCTURE has owner keys to PERSON and PERSONGROUP, plus the self-reference
                ' on PARENT.
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE DROP CONSTRAINT FK_PLANTSTRUCTURE_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE DROP CONSTRAINT FK_PLANTSTRUCTURE_PERSONGROUP", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE DROP CONSTRAINT FK_PLANTSTRUCTURE_PLANTSTRUCTU", connection, transaction)
                ' POSITION has eight drops: PCONNECT, the owner PERSON and PERSONGROUP keys,
                ' PLANTSTRUCTURE, PMEDIUM and three MODEL keys.
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PCONNECT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PERSONGROUP", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PLANTSTRUCTURE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PMEDIUM", connection, transaction)
                ' PRIMMODEL, SECNDMODEL and TERTMODEL all reference MODEL(CODE), each from its own
                ' column.
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_PRIMMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_SECNDMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION DROP CONSTRAINT FK_POSITION_TERTMODEL", connection, transaction)

                ' Besides its EVENTHISTORY key, POSITIONHISTORY keeps its own PCONNECT and PMEDIUM
                ' keys.
                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY DROP CONSTRAINT FK_POSITIONHISTORY_EVENTHISTOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY DROP CONSTRAINT FK_POSITIONHISTORY_PCONNECT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY DROP CONSTRAINT FK_POSITIONHISTORY_PMEDIUM", connection, transaction)

                ' QUERYCRITERIA references QUERY through QUERYCODE. The constraint name says
                ' QUERIES, but the parent table is QUERY.
                ExecuteConversionSentence("ALTER TABLE QUERY DROP CONSTRAINT FK_QUERY_PERSON", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE QUERYCRITERIA DROP CONSTRAINT FK_QUERYCRITERIA_QUERIES", connection, transaction)

                ' RECOMCALIBRATOR has four keys: CALIBRATOR on CALSNCODE, CALMODEL, CALPROCEDURE
                ' on CALPROCCODE, and ENTITY.
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALIBRATOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_CALPROCEDUR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR DROP CONSTRAINT FK_RECOMCALIBRATOR_ENTITY", connection, transaction)

                ' FK_RECOMCALIBRATORHISTORY_ takes 26 characters, so only four suffix letters
                ' remain: CALI, ENTI and EVEN.
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_CALI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_ENTI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY DROP CONSTRAINT FK_RECOMCALIBRATORHISTORY_EVEN", connection, transaction)

                ' RECOMMODULE references CALMODULE on MODULESNCODE, MODULEMODEL on MODULEMODELCODE
                ' and RECOMCALIBRATOR on RECOMCALCODE.
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_CALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_MODULEMODEL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE DROP CONSTRAINT FK_RECOMMODULE_RECOMCALIBRATOR", connection, transaction)
                ' RECOMMODULEHISTORY references CALMODULE and RECOMCALIBRATORHISTORY.
                ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_CALMODUL", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY DROP CONSTRAINT FK_RECOMMODULEHISTORY_RECOMCAL", connection, transaction)

                ' REFERENCESENSOR has 11 drops here and 11 adds. INPUTQUANTI and OUTPUTQUANT
                ' reference QUANTITY, on INPQTYCODE and OUTQTYCODE.
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_EXTSENSORTY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_EXTWIRECOUN", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_INPUTQUANTI", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_INPUTUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_OUTPUTQUANT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_OUTPUTUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_RJMODE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_RJUNIT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_SENSORTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_TEMPERATURE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_WIRECOUNT", connection, transaction)

                ' REGULARRESULTPOINT has nine keys. Eight are prefixed FK_REGULARRESULT_, but the
                ' repeat key uses FK_REGULARRESULTPOINT_, so a search by the first prefix misses
                ' it.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_CONTROLDEVICE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_ICALIBRATOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_ICALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_INPUTPOINTSTA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_OCALIBRATOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_OCALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_OUTPUTPOINTST", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULTPOINT_CALREPEA", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT DROP CONSTRAINT FK_REGULARRESULT_REFMODULE", connection, transaction)

                ' REPORTLAYOUT references REPORTTYPE. The REPORTTYPE row with code 8, inserted
                ' later, is a parent this key can accept.
                ExecuteConversionSentence("ALTER TABLE REPORTLAYOUT DROP CONSTRAINT FK_REPORTLAYOUT_REPORTTYPE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SENSORTYPE DROP CONSTRAINT FK_SENSORTYPE_SENSORFAMILY", connection, transaction)
                ' SETCONTENT's existing key references SETDESCRIPTION. Its FUNC key is new.
                ExecuteConversionSentence("ALTER TABLE SETCONTENT DROP CONSTRAINT FK_SETCONTENT_SETDESCRIPTION", connection, transaction)
                ' SIGNATURE has five keys: DBLOG, DEVICE, EVENTHISTORY, POSITION and SIGNSTATUS.
                ExecuteConversionSentence("ALTER TABLE SIGNATURE DROP CONSTRAINT FK_SIGNATURE_DBLOG", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE DROP CONSTRAINT FK_SIGNATURE_DEVICE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE DROP CONSTRAINT FK_SIGNATURE_EVENTHISTORY", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE DROP CONSTRAINT FK_SIGNATURE_POSITION", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE DROP CONSTRAINT FK_SIGNATURE_SIGNSTATUS", connection, transaction)

                ' SWITCHRESULTPOINT has seven keys. Only the repeat key uses the
                ' FK_SWITCHRESULTPOINT_ prefix; the rest use FK_SWITCHRESULT_.
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULTPOINT_CALREPEAT", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_RESETCALIBRATO", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_RESETCALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_RESETPOINTSTAB", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_SETCALIBRATOR", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_SETCALMODULE", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT DROP CONSTRAINT FK_SWITCHRESULT_SETPOINTSTABIL", connection, transaction)

                ' This is the last drop. TRANSFERTABLE itself has no drop; it only gains the new
                ' FUNC key.
                ExecuteConversionSentence("ALTER TABLE TRANSFERTABLEHISTORY DROP CONSTRAINT FK_TRANSFERTABLEHISTORY_EVENTH", connection, transaction)

                ' FK pairs recreated

                ExecuteConversionSentence("ALTER TABLE ACTIONLINK ADD CONSTRAINT FK_ACTIONLINK_ACTION FOREIGN KEY(ACTIONCODE) REFERENCES ACTION(CODE)", connection, transaction)
                ' Oracle checks existing rows when a foreign key is added. Any row whose key
                ' column points at a missing parent makes that ADD fail. NULL key values pass
                ' the check.
                ExecuteConversionSentence("ALTER TABLE ACTIONLINK ADD CONSTRAINT FK_ACTIONLINK_PERSONGROUP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE)", connection, transaction)

                ' No parent table is dropped, so the ADD statements do not depend on each other's
                ' order. Each one needs only the referenced column's key to exist and every
                ' existing child value to match.
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR ADD CONSTRAINT FK_CALIBRATOR_CALIBHIER FOREIGN KEY(CALIBHIERCODE) REFERENCES CALIBHIER(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR ADD CONSTRAINT FK_CALIBRATOR_CALMODEL FOREIGN KEY(CALMODELCODE) REFERENCES CALMODEL(CODE)", connection, transaction)
                ' INTERVALUNITCODE points at MEASUNIT, as do many *UNITCODE columns in this list.
                ExecuteConversionSentence("ALTER TABLE CALIBRATOR ADD CONSTRAINT FK_CALIBRATOR_INTERVALUNIT FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE CALMODMODEL ADD CONSTRAINT FK_CALMODMODEL_CALMODEL FOREIGN KEY(CALMODELCODE) REFERENCES CALMODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODMODEL ADD CONSTRAINT FK_CALMODMODEL_MODULEMODEL FOREIGN KEY(MODMODELCODE) REFERENCES MODULEMODEL(CODE)", connection, transaction)

                ' CALMODULE's keys return on their original columns: CALIBRATORCODE, PROTOCOLCODE,
                ' INTERVALUNITCODE, MODMODELCODE and REFSENSORCODE.
                ExecuteConversionSentence("ALTER TABLE CALMODULE ADD CONSTRAINT FK_CALMODULE_CALIBRATOR FOREIGN KEY(CALIBRATORCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE ADD CONSTRAINT FK_CALMODULE_COMMPROTOCOL FOREIGN KEY(PROTOCOLCODE) REFERENCES COMMPROTOCOL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE ADD CONSTRAINT FK_CALMODULE_INTERVALUNIT FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE ADD CONSTRAINT FK_CALMODULE_MODULEMODEL FOREIGN KEY(MODMODELCODE) REFERENCES MODULEMODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALMODULE ADD CONSTRAINT FK_CALMODULE_REFERENCESENSOR FOREIGN KEY(REFSENSORCODE) REFERENCES REFERENCESENSOR(CODE)", connection, transaction)

                ' History tables key on EVENTHISTORY(EVENTCODE), not on a CODE column. DEVICE,
                ' POSITION, FUNC and MAINTENANCE also use their own key names (DEVCODE,
                ' POSCODE, FUNCCODE, MAINTCODE). Check the referenced column before copying a
                ' line.
                ExecuteConversionSentence("ALTER TABLE CALMODULEHISTORY ADD CONSTRAINT FK_CALMODULEHISTORY_EVENTHISTO FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ' CALPOINT.CALPROCCODE is validated against CALPROCEDURE as this runs. A CALPOINT
                ' row that names a missing procedure makes the ADD fail.
                ExecuteConversionSentence("ALTER TABLE CALPOINT ADD CONSTRAINT FK_CALPOINT_CALPROCEDURE FOREIGN KEY(CALPROCCODE) REFERENCES CALPROCEDURE(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE CALPOINTHISTORY ADD CONSTRAINT FK_CALPOINTHISTORY_EVENTHISTOR FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ' CALPOINTCODE references CALPOINT(CODE).
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE ADD CONSTRAINT FK_CALPOINTMODULE_CALPOINT FOREIGN KEY(CALPOINTCODE) REFERENCES CALPOINT(CODE)", connection, transaction)
                ' The name says IOMODULE, but the column is RECOMMODULECODE and the parent is
                ' RECOMMODULE. Go by the column list.
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULE ADD CONSTRAINT FK_CALPOINTMODULE_IOMODULE FOREIGN KEY(RECOMMODULECODE) REFERENCES RECOMMODULE(CODE)", connection, transaction)
                ' CALPOINTHISTORYCODE and RECOMMODULEHISTORYCODE reference history tables, not the
                ' live CALPOINT and RECOMMODULE.
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY ADD CONSTRAINT FK_CALPOINTMODULEHISTORY_CALPO FOREIGN KEY(CALPOINTHISTORYCODE) REFERENCES CALPOINTHISTORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPOINTMODULEHISTORY ADD CONSTRAINT FK_CALPOINTMODULEHISTORY_RECOM FOREIGN KEY(RECOMMODULEHISTORYCODE) REFERENCES RECOMMODULEHISTORY(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_ACCEPTANCE FOREIGN KEY(ACCEPTANCECODE) REFERENCES ACCEPTANCE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_ADVANCEMENT FOREIGN KEY(ADVANCEMENTCODE) REFERENCES ADVANCEMENT(CODE)", connection, transaction)
                ' ASSIGNEDTOCODE is validated against PERSON(CODE).
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_ASSIGNEDTO FOREIGN KEY(ASSIGNEDTOCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ' CERTIFICATECODE and EXCEPTIONREPORTCODE both reference REPORTLAYOUT.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_CERTIFICATE FOREIGN KEY(CERTIFICATECODE) REFERENCES REPORTLAYOUT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_DELAYUNIT FOREIGN KEY(DELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_DUEDATEMODE FOREIGN KEY(DUEDATEMODECODE) REFERENCES DUEDATEMODE(CODE)", connection, transaction)
                ' ERRORTYPECODE points at FORMULA, as do MODRANGE.SPECFORMCODE and the new
                ' REPEATABILITYFORMULACODE columns. These keys are in place before the DELETE
                ' FROM FORMULA further down. On Oracle, any row still referencing a code in
                ' the deleted range stops that DELETE.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_ERRORTYPE FOREIGN KEY(ERRORTYPECODE) REFERENCES FORMULA(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_EXCEPTIONREPOR FOREIGN KEY(EXCEPTIONREPORTCODE) REFERENCES REPORTLAYOUT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_INTERVALMODE FOREIGN KEY(INTERVALMODECODE) REFERENCES INTERVALMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_INTERVALUNIT FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ' SCALABILITYCODE is the column behind FK_CALPROCEDURE_POINTSCALABILI. The
                ' recalculation loop later reads a column of this name and casts it to
                ' ScalabilityModes.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_POINTSCALABILI FOREIGN KEY(SCALABILITYCODE) REFERENCES POINTSCALABILITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_POINTSCALE FOREIGN KEY(POINTSCALECODE) REFERENCES POINTSCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_STARTDATEMODE FOREIGN KEY(STARTDATEMODECODE) REFERENCES STARTDATEMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SUPERPOSMETHOD FOREIGN KEY(SUPERPOSMETHODCODE) REFERENCES SUPERPOSMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWPRESCANPOINT FOREIGN KEY(SWPRESCANPOINTDELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ' SWRESETERRDIRCODE and SWSETERRDIRCODE reference SWERRORDIRECTION. Columns with
                ' these names are cast to ErrorDirections in the recalculation loop.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWRESETERRORDI FOREIGN KEY(SWRESETERRDIRCODE) REFERENCES SWERRORDIRECTION(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWSETERRORDIRE FOREIGN KEY(SWSETERRDIRCODE) REFERENCES SWERRORDIRECTION(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_SWTRAVELTIMEUN FOREIGN KEY(SWTRAVELTIMEUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ' This key is not among the drops above; it is new in 1.16. FK_ENTITY_FUNC,
                ' FK_JOINT_DEVFUNCTION, FK_JOINT_POSFUNCTION, FK_SETCONTENT_FUNCTION and
                ' FK_TRANSFERTABLE_FUNCTION are new as well. Each requires every non-null
                ' FUNCCODE in its table to exist in FUNC.FUNCCODE when the conversion runs.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDURE ADD CONSTRAINT FK_CALPROCEDURE_FUNCTION FOREIGN KEY(FUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)

                ' CALPROCEDUREHISTORY gets the same parent tables as CALPROCEDURE, plus
                ' EVENTHISTORY, under its shorter names.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_ACCEPTA FOREIGN KEY(ACCEPTANCECODE) REFERENCES ACCEPTANCE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_ADVANCE FOREIGN KEY(ADVANCEMENTCODE) REFERENCES ADVANCEMENT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_ASSIGNE FOREIGN KEY(ASSIGNEDTOCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_CERTIFI FOREIGN KEY(CERTIFICATECODE) REFERENCES REPORTLAYOUT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_DELAYUN FOREIGN KEY(DELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_DUEDATE FOREIGN KEY(DUEDATEMODECODE) REFERENCES DUEDATEMODE(CODE)", connection, transaction)
                ' ERRORTYPECODE here references FORMULA, as it does on CALPROCEDURE.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_ERRORTY FOREIGN KEY(ERRORTYPECODE) REFERENCES FORMULA(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_EVENTHI FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_EXCEPTI FOREIGN KEY(EXCEPTIONREPORTCODE) REFERENCES REPORTLAYOUT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_INTERVA FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_INTER_1 FOREIGN KEY(INTERVALMODECODE) REFERENCES INTERVALMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_POINTSC FOREIGN KEY(SCALABILITYCODE) REFERENCES POINTSCALABILITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_POINT_1 FOREIGN KEY(POINTSCALECODE) REFERENCES POINTSCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_STARTDA FOREIGN KEY(STARTDATEMODECODE) REFERENCES STARTDATEMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_SUPERPO FOREIGN KEY(SUPERPOSMETHODCODE) REFERENCES SUPERPOSMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_SWPRESC FOREIGN KEY(SWPRESCANPOINTDELAYUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_SWRESET FOREIGN KEY(SWRESETERRDIRCODE) REFERENCES SWERRORDIRECTION(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_SWSETER FOREIGN KEY(SWSETERRDIRCODE) REFERENCES SWERRORDIRECTION(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD CONSTRAINT FK_CALPROCEDUREHISTORY_SWTRAVE FOREIGN KEY(SWTRAVELTIMEUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)

                ' ENVPUNITCODE references MEASUNIT. The new CALREPEATAVERAGE table has a column of
                ' the same name with its own MEASUNIT key.
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD CONSTRAINT FK_CALREPEATHISTORY_ENVPRESSUN FOREIGN KEY(ENVPUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD CONSTRAINT FK_CALREPEATHISTORY_EVENTHISTO FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD CONSTRAINT FK_CALREPEATHISTORY_SAVEDBY FOREIGN KEY(SAVEDBYCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ' TEMPUNCODE references MEASUNIT. CALREPEATAVERAGE repeats this column name and
                ' this key.
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD CONSTRAINT FK_CALREPEATHISTORY_TEMPUNIT FOREIGN KEY(TEMPUNCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)

                ' MODELCODE references MODEL(CODE).
                ExecuteConversionSentence("ALTER TABLE DEVICE ADD CONSTRAINT FK_DEVICE_MODEL FOREIGN KEY(MODELCODE) REFERENCES MODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE DEVICE ADD CONSTRAINT FK_DEVICE_PERSON FOREIGN KEY(OWNERPERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE DEVICE ADD CONSTRAINT FK_DEVICE_PERSONGROUP FOREIGN KEY(OWNERGROUPCODE) REFERENCES PERSONGROUP(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE DEVICEHISTORY ADD CONSTRAINT FK_DEVICEHISTORY_EVENTHISTORY FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ' ENTITY's ADD list follows its drop order, with FK_ENTITY_FUNC placed before
                ' PRESSTYPE.
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_CATEGORY FOREIGN KEY(CATEGORYCODE) REFERENCES CATEGORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_DIOMETHOD FOREIGN KEY(DIOMCODE) REFERENCES DIOMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_ENTITYROLE FOREIGN KEY(ENTITYROLECODE) REFERENCES ENTITYROLE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_EXTSENSORTYPE FOREIGN KEY(EXTSTYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_EXTWIRECOUNT FOREIGN KEY(EXTWIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)
                ' A new key, so there is no matching drop above.
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_FUNC FOREIGN KEY(FUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_PRESSTYPE FOREIGN KEY(PTYPECODE) REFERENCES PRESSTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_QUANTITY FOREIGN KEY(QUANTITYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_RANGEUNIT FOREIGN KEY(RANGEUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_RJMODE FOREIGN KEY(RJMODECODE) REFERENCES RJMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_RJUNIT FOREIGN KEY(RJUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_SENSORTYPE FOREIGN KEY(STYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_TEMPERATURESCALE FOREIGN KEY(TEMPSCALECODE) REFERENCES TEMPERATURESCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_TRIGAMPLUNIT FOREIGN KEY(TRIGAMPLUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_WAVEFORM FOREIGN KEY(WAVEFORMCODE) REFERENCES WAVEFORM(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD CONSTRAINT FK_ENTITY_WIRECOUNT FOREIGN KEY(WIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)

                ' REPEATCODE links a history entity to CALREPEATHISTORY.
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_CALREPEATHIST FOREIGN KEY(REPEATCODE) REFERENCES CALREPEATHISTORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_CATEGORY FOREIGN KEY(CATEGORYCODE) REFERENCES CATEGORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_DIOMETHOD FOREIGN KEY(DIOMCODE) REFERENCES DIOMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_ENTITYROLE FOREIGN KEY(ENTITYROLECODE) REFERENCES ENTITYROLE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_EVENTHISTORY FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_EXTSENSORTYPE FOREIGN KEY(EXTSTYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_EXTWIRECOUNT FOREIGN KEY(EXTWIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_PRESSTYPE FOREIGN KEY(PTYPECODE) REFERENCES PRESSTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_QUANTITY FOREIGN KEY(QUANTITYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_RANGEUNIT FOREIGN KEY(RANGEUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_RJMODE FOREIGN KEY(RJMODECODE) REFERENCES RJMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_RJUNIT FOREIGN KEY(RJUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_SENSORTYPE FOREIGN KEY(STYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_TEMPERATURESC FOREIGN KEY(TEMPSCALECODE) REFERENCES TEMPERATURESCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_TRIGAMPLUNIT FOREIGN KEY(TRIGAMPLUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_WAVEFORM FOREIGN KEY(WAVEFORMCODE) REFERENCES WAVEFORM(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD CONSTRAINT FK_ENTITYHISTORY_WIRECOUNT FOREIGN KEY(WIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)

                ' EVENTHISTORY's own key returns here, after the keys that point at EVENTHISTORY.
                ExecuteConversionSentence("ALTER TABLE EVENTHISTORY ADD CONSTRAINT FK_EVENTHISTORY_EVENTCLASS FOREIGN KEY(EVENTCLASSCODE) REFERENCES EVENTCLASS(CODE)", connection, transaction)

                ' DEVCODE and POSCODE are the key columns of DEVICE and POSITION; those tables
                ' have no CODE column as key.
                ExecuteConversionSentence("ALTER TABLE FUNC ADD CONSTRAINT FK_FUNC_DEVICE FOREIGN KEY(DEVCODE) REFERENCES DEVICE(DEVCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD CONSTRAINT FK_FUNC_EVENTCLASS FOREIGN KEY(EVENTCLASSCODE) REFERENCES EVENTCLASS(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD CONSTRAINT FK_FUNC_POLYDEGREE FOREIGN KEY(POLYDEGREECODE) REFERENCES POLYDEGREE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD CONSTRAINT FK_FUNC_POSITION FOREIGN KEY(POSCODE) REFERENCES POSITION(POSCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD CONSTRAINT FK_FUNC_TRANSFERFUNCTION FOREIGN KEY(TRANSFCODE) REFERENCES TRANSFERFUNCTION(CODE)", connection, transaction)

                ' FUNCHISTORY's three keys return under the FK_FUNCTIONHISTORY_ prefix.
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ADD CONSTRAINT FK_FUNCTIONHISTORY_EVENTHISTOR FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ADD CONSTRAINT FK_FUNCTIONHISTORY_POLYDEGREE FOREIGN KEY(POLYDEGREECODE) REFERENCES POLYDEGREE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ADD CONSTRAINT FK_FUNCTIONHISTORY_TRANSFERFUN FOREIGN KEY(TRANSFCODE) REFERENCES TRANSFERFUNCTION(CODE)", connection, transaction)

                ' JOINT's device and position keys come first. Its two new FUNC keys follow.
                ExecuteConversionSentence("ALTER TABLE JOINT ADD CONSTRAINT FK_JOINT_DEVICE FOREIGN KEY(DEVCODE) REFERENCES DEVICE(DEVCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE JOINT ADD CONSTRAINT FK_JOINT_POSITION FOREIGN KEY(POSCODE) REFERENCES POSITION(POSCODE)", connection, transaction)

                ' Tables JOINT and FUNCHISTORY blocks deleting FUNCCODE in FUNC
                ExecuteConversionSentence("ALTER TABLE JOINT ADD CONSTRAINT FK_JOINT_DEVFUNCTION FOREIGN KEY(DEVFUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)
                ' Links a JOINT row to two FUNC rows, one on the device side and one on the
                ' position side. Each column is checked on its own.
                ExecuteConversionSentence("ALTER TABLE JOINT ADD CONSTRAINT FK_JOINT_POSFUNCTION FOREIGN KEY(POSFUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)

                ' MAINTENANCE references DEVICE and POSITION by their own key columns.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCE ADD CONSTRAINT FK_MAINTENANCE_DEVICE FOREIGN KEY(DEVCODE) REFERENCES DEVICE(DEVCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MAINTENANCE ADD CONSTRAINT FK_MAINTENANCE_POSITION FOREIGN KEY(POSCODE) REFERENCES POSITION(POSCODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MAINTENANCEHISTORY ADD CONSTRAINT FK_MAINTENANCEHISTORY_EVENTHIS FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDURE ADD CONSTRAINT FK_MAINTENANCEPROCEDURE_INTERV FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ' MAINTCODE is MAINTENANCE's key column.
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDURE ADD CONSTRAINT FK_MAINTENANCEPROCEDURE_MAINTE FOREIGN KEY(MAINTCODE) REFERENCES MAINTENANCE(MAINTCODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDUREHISTORY ADD CONSTRAINT FK_MAINTENANCEPROCEDUREHISTORY FOREIGN KEY(INTERVALUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MAINTENANCEPROCEDUREHISTORY ADD CONSTRAINT FK_MAINTENANCEPROCEDUREHISTO_1 FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MAINTENANCERESULT ADD CONSTRAINT FK_MAINTENANCERESULT_EVENTHIST FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ' MEASUNIT.QUANTITYCODE references QUANTITY(CODE).
                ExecuteConversionSentence("ALTER TABLE MEASUNIT ADD CONSTRAINT FK_MEASUNIT_QUANTITY FOREIGN KEY(QUANTITYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ' MANUFCODE references MANUFACTUR(CODE), and PCONCODE references PCONNECT(CODE).
                ExecuteConversionSentence("ALTER TABLE MODEL ADD CONSTRAINT FK_MODEL_MANUFACTUR FOREIGN KEY(MANUFCODE) REFERENCES MANUFACTUR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODEL ADD CONSTRAINT FK_MODEL_PCONNECT FOREIGN KEY(PCONCODE) REFERENCES PCONNECT(CODE)", connection, transaction)

                ' MODRANGE.CALMODULECODE references CALMODULE(CODE).
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_CALMODULE FOREIGN KEY(CALMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_DIOMETHOD FOREIGN KEY(DIOMCODE) REFERENCES DIOMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_EXTSENSORTYPE FOREIGN KEY(EXTSTYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_EXTWIRECOUNT FOREIGN KEY(EXTWIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_PRESSTYPE FOREIGN KEY(PTYPECODE) REFERENCES PRESSTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_QUANTITY FOREIGN KEY(QUANTITYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_RANGEUNIT FOREIGN KEY(RANGEUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_RJMODE FOREIGN KEY(RJMODECODE) REFERENCES RJMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_RJUNIT FOREIGN KEY(RJUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_SENSORTYPE FOREIGN KEY(STYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_SPECFORMULA FOREIGN KEY(SPECFORMCODE) REFERENCES FORMULA(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_SUPERPOSMETHOD FOREIGN KEY(SUPERPOSMETHODCODE) REFERENCES SUPERPOSMETHOD(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_TEMPERATURESCALE FOREIGN KEY(TEMPSCALECODE) REFERENCES TEMPERATURESCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_TEMPUNIT FOREIGN KEY(TEMPUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE MODRANGE ADD CONSTRAINT FK_MODRANGE_WIRECOUNT FOREIGN KEY(WIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE MODRANGEHISTORY ADD CONSTRAINT FK_MODRNGHISTORY_EVENTHISTORY FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ' MODULEMODEL.TYPECODE references MODULETYPE. STDRANGE, whose MODULEMODELCODE was
                ' renumbered earlier, appears in no DROP or ADD here.
                ExecuteConversionSentence("ALTER TABLE MODULEMODEL ADD CONSTRAINT FK_MODULEMODEL_MODULETYPE FOREIGN KEY(TYPECODE) REFERENCES MODULETYPE(CODE)", connection, transaction)
                ' PARAMETERVALUE.ENTITYCODE references ENTITY(CODE).
                ExecuteConversionSentence("ALTER TABLE PARAMETERVALUE ADD CONSTRAINT FK_PARAMETERVALUE_ENTITY FOREIGN KEY(ENTITYCODE) REFERENCES ENTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PARAMETERVALUEHISTORY ADD CONSTRAINT FK_PARAMETERVALUEHISTORY_ENTIT FOREIGN KEY(ENTITYHISTORYCODE) REFERENCES ENTITYHISTORY(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE PASSWORDHISTORY ADD CONSTRAINT FK_PASSWORDHISTORY_PERSON FOREIGN KEY(PERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ' Re-adding this key requires every non-null PUBLICKEYCODE in PERSON to exist
                ' in PUBLICKEYHISTORY.
                ExecuteConversionSentence("ALTER TABLE PERSON ADD CONSTRAINT FK_PERSON_PUBLICKEYHISTORY FOREIGN KEY(PUBLICKEYCODE) REFERENCES PUBLICKEYHISTORY(CODE)", connection, transaction)

                ' PERSONLINK joins PERSON and PERSONGROUP, one key each.
                ExecuteConversionSentence("ALTER TABLE PERSONLINK ADD CONSTRAINT FK_PERSONLINK_PERSON FOREIGN KEY(PERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PERSONLINK ADD CONSTRAINT FK_PERSONLINK_PERSONGROUP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE)", connection, transaction)

                ' PLANTSTRUCTURE's owner keys return before its self-reference.
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE ADD CONSTRAINT FK_PLANTSTRUCTURE_PERSON FOREIGN KEY(OWNERPERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE ADD CONSTRAINT FK_PLANTSTRUCTURE_PERSONGROUP FOREIGN KEY(OWNERGROUPCODE) REFERENCES PERSONGROUP(CODE)", connection, transaction)
                ' Self-reference on PLANTSTRUCTURE. Every non-null PARENT must name an
                ' existing PLANTSTRUCTURE row.
                ExecuteConversionSentence("ALTER TABLE PLANTSTRUCTURE ADD CONSTRAINT FK_PLANTSTRUCTURE_PLANTSTRUCTU FOREIGN KEY(PARENT) REFERENCES PLANTSTRUCTURE(CODE)", connection, transaction)

                ' PcONCODE is an unquoted identifier, so Oracle folds it to PCONCODE.
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PCONNECT FOREIGN KEY(PcONCODE) REFERENCES PCONNECT(CODE)", connection, transaction)
                ' POSITION.PLANTCODE references PLANTSTRUCTURE(CODE). PLANTSTRUCTURE rows are
                ' therefore parents of both POSITION and the new PLANTACCESSIBILITY table.
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PERSON FOREIGN KEY(OWNERPERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PERSONGROUP FOREIGN KEY(OWNERGROUPCODE) REFERENCES PERSONGROUP(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PLANTSTRUCTURE FOREIGN KEY(PLANTCODE) REFERENCES PLANTSTRUCTURE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PMEDIUM FOREIGN KEY(PMEDCODE) REFERENCES PMEDIUM(CODE)", connection, transaction)
                ' Three separate columns reference MODEL(CODE), and each is validated on its own.
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_PRIMMODEL FOREIGN KEY(PRIMMODELCODE) REFERENCES MODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_SECNDMODEL FOREIGN KEY(SECNDMODELCODE) REFERENCES MODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITION ADD CONSTRAINT FK_POSITION_TERTMODEL FOREIGN KEY(TERTMODELCODE) REFERENCES MODEL(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ADD CONSTRAINT FK_POSITIONHISTORY_EVENTHISTOR FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ' PcONCODE folds to PCONCODE here too, as on POSITION.
                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ADD CONSTRAINT FK_POSITIONHISTORY_PCONNECT FOREIGN KEY(PcONCODE) REFERENCES PCONNECT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE POSITIONHISTORY ADD CONSTRAINT FK_POSITIONHISTORY_PMEDIUM FOREIGN KEY(PMEDCODE) REFERENCES PMEDIUM(CODE)", connection, transaction)

                ' QUERY.PERSONCODE references PERSON. QUERYCRITERIA.QUERYCODE references QUERY.
                ExecuteConversionSentence("ALTER TABLE QUERY ADD CONSTRAINT FK_QUERY_PERSON FOREIGN KEY(PERSONCODE) REFERENCES PERSON(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE QUERYCRITERIA ADD CONSTRAINT FK_QUERYCRITERIA_QUERIES FOREIGN KEY(QUERYCODE) REFERENCES QUERY(CODE)", connection, transaction)

                ' CALSNCODE holds a CALIBRATOR code.
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR ADD CONSTRAINT FK_RECOMCALIBRATOR_CALIBRATOR FOREIGN KEY(CALSNCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR ADD CONSTRAINT FK_RECOMCALIBRATOR_CALMODEL FOREIGN KEY(CALMODELCODE) REFERENCES CALMODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR ADD CONSTRAINT FK_RECOMCALIBRATOR_CALPROCEDUR FOREIGN KEY(CALPROCCODE) REFERENCES CALPROCEDURE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATOR ADD CONSTRAINT FK_RECOMCALIBRATOR_ENTITY FOREIGN KEY(ENTITYCODE) REFERENCES ENTITY(CODE)", connection, transaction)

                ' The history variant also keys on CALSNCODE to CALIBRATOR, with its entity key on
                ' ENTITYHISTORYCODE.
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY ADD CONSTRAINT FK_RECOMCALIBRATORHISTORY_CALI FOREIGN KEY(CALSNCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY ADD CONSTRAINT FK_RECOMCALIBRATORHISTORY_ENTI FOREIGN KEY(ENTITYHISTORYCODE) REFERENCES ENTITYHISTORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMCALIBRATORHISTORY ADD CONSTRAINT FK_RECOMCALIBRATORHISTORY_EVEN FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ' MODULESNCODE holds a CALMODULE code.
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE ADD CONSTRAINT FK_RECOMMODULE_CALMODULE FOREIGN KEY(MODULESNCODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE ADD CONSTRAINT FK_RECOMMODULE_MODULEMODEL FOREIGN KEY(MODULEMODELCODE) REFERENCES MODULEMODEL(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULE ADD CONSTRAINT FK_RECOMMODULE_RECOMCALIBRATOR FOREIGN KEY(RECOMCALCODE) REFERENCES RECOMCALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY ADD CONSTRAINT FK_RECOMMODULEHISTORY_CALMODUL FOREIGN KEY(MODULESNCODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ' RECOMCALIBRATORHISTORYCODE references RECOMCALIBRATORHISTORY(CODE).
                ExecuteConversionSentence("ALTER TABLE RECOMMODULEHISTORY ADD CONSTRAINT FK_RECOMMODULEHISTORY_RECOMCAL FOREIGN KEY(RECOMCALIBRATORHISTORYCODE) REFERENCES RECOMCALIBRATORHISTORY(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_EXTSENSORTY FOREIGN KEY(EXTSTYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_EXTWIRECOUN FOREIGN KEY(EXTWIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)
                ' INPQTYCODE and OUTQTYCODE reference QUANTITY, and INPUTUNITCODE and
                ' OUTPUTUNITCODE reference MEASUNIT.
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_INPUTQUANTI FOREIGN KEY(INPQTYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_INPUTUNIT FOREIGN KEY(INPUTUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_OUTPUTQUANT FOREIGN KEY(OUTQTYCODE) REFERENCES QUANTITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_OUTPUTUNIT FOREIGN KEY(OUTPUTUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_RJMODE FOREIGN KEY(RJMODECODE) REFERENCES RJMODE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_RJUNIT FOREIGN KEY(RJUNITCODE) REFERENCES MEASUNIT(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_SENSORTYPE FOREIGN KEY(STYPECODE) REFERENCES SENSORTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_TEMPERATURE FOREIGN KEY(TEMPSCALECODE) REFERENCES TEMPERATURESCALE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_WIRECOUNT FOREIGN KEY(WIRECOUNTCODE) REFERENCES WIRECOUNT(CODE)", connection, transaction)

                ' CONTROLDEVICECODE, ICALMODULECODE, OCALMODULECODE and REFMODULECODE all
                ' point at CALMODULE.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_CONTROLDEVICE FOREIGN KEY(CONTROLDEVICECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_ICALIBRATOR FOREIGN KEY(ICALIBRATORCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_ICALMODULE FOREIGN KEY(ICALMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ' INPUTSTABILITY and OUTPUTSTABILITY reference POINTSTABILITY(CODE), even though
                ' neither column name ends in CODE.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_INPUTPOINTSTA FOREIGN KEY(INPUTSTABILITY) REFERENCES POINTSTABILITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_OCALIBRATOR FOREIGN KEY(OCALIBRATORCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_OCALMODULE FOREIGN KEY(OCALMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_OUTPUTPOINTST FOREIGN KEY(OUTPUTSTABILITY) REFERENCES POINTSTABILITY(CODE)", connection, transaction)
                ' Result points belong to a repeat through REPEATCODE. The recalculation below
                ' reads them by that column.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULTPOINT_CALREPEA FOREIGN KEY(REPEATCODE) REFERENCES CALREPEATHISTORY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD CONSTRAINT FK_REGULARRESULT_REFMODULE FOREIGN KEY(REFMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)

                ' REPORTTYPECODE references REPORTTYPE(CODE).
                ExecuteConversionSentence("ALTER TABLE REPORTLAYOUT ADD CONSTRAINT FK_REPORTLAYOUT_REPORTTYPE FOREIGN KEY(REPORTTYPECODE) REFERENCES REPORTTYPE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SENSORTYPE ADD CONSTRAINT FK_SENSORTYPE_SENSORFAMILY FOREIGN KEY(SENSORFAMILYCODE) REFERENCES SENSORFAMILY(CODE)", connection, transaction)

                ' This key is new in 1.16. SETCONTENT.FUNCCODE must name an existing FUNC row, or
                ' be NULL, for the ADD to succeed.
                ExecuteConversionSentence("ALTER TABLE SETCONTENT ADD CONSTRAINT FK_SETCONTENT_FUNCTION FOREIGN KEY(FUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE SETCONTENT ADD CONSTRAINT FK_SETCONTENT_SETDESCRIPTION FOREIGN KEY(SETCODE) REFERENCES SETDESCRIPTION(CODE)", connection, transaction)
                ' SIGNATURE's five keys come back on DBLOGCODE, DEVCODE, EVENTCODE, POSCODE and
                ' SIGNSTATUSCODE.
                ExecuteConversionSentence("ALTER TABLE SIGNATURE ADD CONSTRAINT FK_SIGNATURE_DBLOG FOREIGN KEY(DBLOGCODE) REFERENCES DBLOG(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE ADD CONSTRAINT FK_SIGNATURE_DEVICE FOREIGN KEY(DEVCODE) REFERENCES DEVICE(DEVCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE ADD CONSTRAINT FK_SIGNATURE_EVENTHISTORY FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE ADD CONSTRAINT FK_SIGNATURE_POSITION FOREIGN KEY(POSCODE) REFERENCES POSITION(POSCODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SIGNATURE ADD CONSTRAINT FK_SIGNATURE_SIGNSTATUS FOREIGN KEY(SIGNSTATUSCODE) REFERENCES SIGNSTATUS(CODE)", connection, transaction)

                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULTPOINT_CALREPEAT FOREIGN KEY(REPEATCODE) REFERENCES CALREPEATHISTORY(CODE)", connection, transaction)
                ' RESETCALIBRATO is the name cut at 30 characters. It guards RESETCALIBRATORCODE.
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_RESETCALIBRATO FOREIGN KEY(RESETCALIBRATORCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_RESETCALMODULE FOREIGN KEY(RESETCALMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ' RESETSTABILITY and SETSTABILITY reference POINTSTABILITY, like the stability
                ' columns on REGULARRESULTPOINT.
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_RESETPOINTSTAB FOREIGN KEY(RESETSTABILITY) REFERENCES POINTSTABILITY(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_SETCALIBRATOR FOREIGN KEY(SETCALIBRATORCODE) REFERENCES CALIBRATOR(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_SETCALMODULE FOREIGN KEY(SETCALMODULECODE) REFERENCES CALMODULE(CODE)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD CONSTRAINT FK_SWITCHRESULT_SETPOINTSTABIL FOREIGN KEY(SETSTABILITY) REFERENCES POINTSTABILITY(CODE)", connection, transaction)

                ' In VERSION, TRANSFERTABLE should have FK to FUNC
                ExecuteConversionSentence("ALTER TABLE TRANSFERTABLE ADD CONSTRAINT FK_TRANSFERTABLE_FUNCTION FOREIGN KEY(FUNCCODE) REFERENCES FUNC(FUNCCODE)", connection, transaction)

                ' TRANSFERTABLEHISTORY's EVENTHISTORY key is the last one re-added. After it, the
                ' Oracle block only adds columns.
                ExecuteConversionSentence("ALTER TABLE TRANSFERTABLEHISTORY ADD CONSTRAINT FK_TRANSFERTABLEHISTORY_EVENTH FOREIGN KEY(EVENTCODE) REFERENCES EVENTHISTORY(EVENTCODE)", connection, transaction)

                ' Version 1.16 (PV9000 Enhancements)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD TEMPLATE NUMBER(3)", connection, transaction)
                ' Oracle form: the column and its key are added in one ALTER. Every existing
                ' row gets NULL, which the key accepts. The column is set to formula 11
                ' further down, once that formula row exists.
                ExecuteConversionSentence("ALTER TABLE FUNC ADD REPEATABILITYFORMULACODE NUMBER(10) ADD CONSTRAINT FK_FUNC_FORMULA FOREIGN KEY(REPEATABILITYFORMULACODE) REFERENCES FORMULA(CODE)", connection, transaction)
                ' FUNCHISTORY gets the same column, with a FORMULA key named
                ' FK_FUNCHISTORY_FORMULA.
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ADD REPEATABILITYFORMULACODE NUMBER(10) ADD CONSTRAINT FK_FUNCHISTORY_FORMULA FOREIGN KEY(REPEATABILITYFORMULACODE) REFERENCES FORMULA(CODE)", connection, transaction)
                ' REQUIREDRESOLUTION starts as NULL on ENTITY and ENTITYHISTORY, and nothing in
                ' this method assigns it.
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD REQUIREDRESOLUTION NUMBER(10)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD REQUIREDRESOLUTION NUMBER(10)", connection, transaction)
                ' FLOAT(53) gives Oracle the binary precision of a .NET Double, matching plain
                ' float on the other branch. Values written from Double round-trip the same
                ' way on both.
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGESETPOINT float(53)", connection, transaction)
                ' SWSTDDEVOFAVERAGERESETPOINT and SWSTDDEVOFAVERAGEDEADBAND are added beside the
                ' set-point column, all three as FLOAT(53).
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGERESETPOINT float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGEDEADBAND float(53)", connection, transaction)
                ' These expanded-uncertainty columns start empty. The recalculation loop after
                ' the commit fills them, addressing each result row by its CODE.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD EXPANDEDUNCERTAINTY float(53)", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD SETEXPANDEDUNCERTAINTY float(53)", connection, transaction)
                ' The loop fills the two switch columns only for switch functions, and
                ' EXPANDEDUNCERTAINTY only for regular ones. Rows of events that have no average
                ' stay NULL.
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD RESETEXPANDEDUNCERTAINTY float(53)", connection, transaction)
                ' Oracle DATE also stores a time of day, so it holds the same information as
                ' datetime on the other branch.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD NEXTDUEDATE date", connection, transaction)
                ' Oracle only. STATUS is set to 0 on every FUNC row, templates included.
                ExecuteConversionSentence("UPDATE FUNC SET STATUS = 0", connection, transaction)
            Else
                ' Non-Oracle branch (SQL Server syntax). Only this one key is rebuilt, to add
                ' NOT FOR REPLICATION. That option makes inserts and updates from replication
                ' agents skip the check, while ordinary statements are still checked. The
                ' Oracle branch names this key FK_REFERENCESENSOR_OUTPUTQUANT.
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR DROP CONSTRAINT FK_REFERENCESENSOR_OUTPUTQUANTITY", connection, transaction)
                ' The name is reused, so this ADD must follow its DROP. On this server both
                ' statements run inside the caller's transaction, because SQL Server DDL is
                ' transactional.
                ExecuteConversionSentence("ALTER TABLE REFERENCESENSOR ADD CONSTRAINT FK_REFERENCESENSOR_OUTPUTQUANTITY FOREIGN KEY(OUTQTYCODE) REFERENCES QUANTITY(CODE) NOT FOR REPLICATION", connection, transaction)

                ' Version 1.16 (PV9000 Enhancements)
                ExecuteConversionSentence("ALTER TABLE FUNC ADD TEMPLATE tinyint", connection, transaction)
                ' Column-level constraint: FOREIGN KEY without a column list applies to the
                ' column added in the same clause. Existing rows get NULL.
                ExecuteConversionSentence("ALTER TABLE FUNC ADD REPEATABILITYFORMULACODE int CONSTRAINT FK_FUNC_FORMULA FOREIGN KEY REFERENCES FORMULA(CODE) NOT FOR REPLICATION", connection, transaction)
                ' FUNCHISTORY gets the same int column and its key, named as on the Oracle branch.
                ExecuteConversionSentence("ALTER TABLE FUNCHISTORY ADD REPEATABILITYFORMULACODE int CONSTRAINT FK_FUNCHISTORY_FORMULA FOREIGN KEY REFERENCES FORMULA(CODE) NOT FOR REPLICATION", connection, transaction)
                ' REQUIREDRESOLUTION is int here and NUMBER(10) on Oracle. NUMBER(10) accepts
                ' values above int's limit of 2,147,483,647, so values meant for both databases
                ' must stay within int.
                ExecuteConversionSentence("ALTER TABLE ENTITY ADD REQUIREDRESOLUTION int", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE ENTITYHISTORY ADD REQUIREDRESOLUTION int", connection, transaction)
                ' Plain float on this server is float(53), the same precision as the Oracle
                ' columns.
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGESETPOINT float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGERESETPOINT float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY ADD SWSTDDEVOFAVERAGEDEADBAND float", connection, transaction)
                ' The expanded-uncertainty columns start NULL here as well, until the loop writes
                ' them.
                ExecuteConversionSentence("ALTER TABLE REGULARRESULTPOINT ADD EXPANDEDUNCERTAINTY float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD SETEXPANDEDUNCERTAINTY float", connection, transaction)
                ExecuteConversionSentence("ALTER TABLE SWITCHRESULTPOINT ADD RESETEXPANDEDUNCERTAINTY float", connection, transaction)
                ' datetime is the counterpart of the Oracle DATE column.
                ExecuteConversionSentence("ALTER TABLE CALPROCEDUREHISTORY ADD NEXTDUEDATE datetime", connection, transaction)
            End If

            ' Pre-defined Device and Function templates - flag as template for those with negative codes.
            ExecuteConversionSentence("UPDATE FUNC SET TEMPLATE = 1 WHERE FUNCCODE < 0", connection, transaction)

            ' Exclude new FUNC fields from reports
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('FUNC','TEMPLATE')", connection, transaction)
            ' These rows name the new FUNC and FUNCHISTORY columns. Keep the spelling
            ' identical to the ALTER statements above.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('FUNC','REPEATABILITYFORMULACODE')", connection, transaction)
            ' TABLENAME is FUNCHISTORY here, not FUNC, because the column was added to both
            ' tables.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('FUNCHISTORY','REPEATABILITYFORMULACODE')", connection, transaction)

            ' Make Edit Function range Protected.
            ExecuteConversionSentence("UPDATE ACTION SET SECURITY = 1 WHERE CODE = -2160", connection, transaction)

            ' Tell DB users default for CALPROCEDURE Booleans is false bug 284239
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET SWAUTOTESTING = 0 WHERE SWAUTOTESTING IS NULL", connection, transaction)
            ' Only NULLs are replaced, so rows that already hold a value keep it. This runs on
            ' both databases.
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET SWPRESCANNING = 0 WHERE SWPRESCANNING IS NULL", connection, transaction)
            ' UFBOOLEAN1 to UFBOOLEAN5 get the same NULL-to-0 treatment as the two SW flags.
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET UFBOOLEAN1 = 0 WHERE UFBOOLEAN1 IS NULL", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET UFBOOLEAN2 = 0 WHERE UFBOOLEAN2 IS NULL", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET UFBOOLEAN3 = 0 WHERE UFBOOLEAN3 IS NULL", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET UFBOOLEAN4 = 0 WHERE UFBOOLEAN4 IS NULL", connection, transaction)
            ExecuteConversionSentence("UPDATE CALPROCEDURE SET UFBOOLEAN5 = 0 WHERE UFBOOLEAN5 IS NULL", connection, transaction)

            ' Now add four new codes for History Trend printing.
            ExecuteConversionSentence("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-10420,'Printing - History Trend',1,1)", connection, transaction)
            ' The action codes are fixed literals. VIEWONLY is 1 for the two trend codes and 0
            ' for the two accessibility codes. All four get SECURITY = 1.
            ExecuteConversionSentence("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-11200,'History Trend - view',1,1)", connection, transaction)
            ' The codes are inserted as literals. If ACTION already holds one of them and CODE is
            ' unique there, that INSERT fails.
            ExecuteConversionSentence("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-11300,'Accessibility - view',0,1)", connection, transaction)
            ExecuteConversionSentence("INSERT INTO ACTION(CODE,NAME,VIEWONLY,SECURITY)  VALUES(-11310,'Accessibility - edit',0,1)", connection, transaction)

            ' The text comes from the UI text store, with "History Trend" as the fallback. It
            ' is bound to the OleDb positional ? placeholder, so translated text with quotes
            ' is never spliced into the SQL string.
            Dim reportTypeText As String = uiText.GetUniversalText("DBconv_ReportType_HistoryTrend", "History Trend")
            ' Code 8 and REMOVED 0 are literals. VALUEPARAM only names the single positional
            ' parameter that receives the text.
            ExecuteConversionSentenceWithParameter("INSERT INTO REPORTTYPE(CODE, VALUE, REMOVED) VALUES(8,?,0)", "VALUEPARAM", reportTypeText, connection, transaction)

            ' IERRORCONST and OERRORCONST are removed together with their data, and no step of
            ' this method reads them first. On Oracle the drop commits at once; on the other
            ' server it stays in the caller's transaction.
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP COLUMN IERRORCONST", connection, transaction)
            ExecuteConversionSentence("ALTER TABLE CALREPEATHISTORY DROP COLUMN OERRORCONST", connection, transaction)

            ' Version 1.16 (PV9000 Enhancements)
            ExecuteConversionSentence("DELETE FROM FORMULA WHERE (CODE >= -1004 AND CODE <= -230)", connection, transaction)

            ' reportTypeText is reused here for the display text of the new formula rows.
            reportTypeText = uiText.GetUniversalText("DBconv_Formula_StdDevOfOutput", "Standard Deviation of Output")
            ' Formula 11 must exist before FUNC and FUNCHISTORY are set to 11 below. The new
            ' FK_FUNC_FORMULA and FK_FUNCHISTORY_FORMULA keys on both branches reject 11 until
            ' this row is in FORMULA. Both new formulas use USAGECODE 20.
            ExecuteConversionSentenceWithParameter("INSERT INTO FORMULA(CODE, USAGECODE,VALUE, REMOVED) VALUES(10, 20, ?, 0)", "VALUEPARAM", reportTypeText, connection, transaction)

            ' FORMULA code 11 gets the average-output text. Code 10, inserted just before, got its
            ' own text.
            reportTypeText = uiText.GetUniversalText("DBconv_Formula_StdDevOfAvgOutput", "Standard Deviation of Average Output")
            ' After this insert both new formulas exist, so the updates that follow can set FUNC
            ' and FUNCHISTORY to 11 without breaking their FORMULA keys.
            ExecuteConversionSentenceWithParameter("INSERT INTO FORMULA(CODE, USAGECODE,VALUE, REMOVED) VALUES(11, 20, ?, 0)", "VALUEPARAM", reportTypeText, connection, transaction)

            ' Version 1.16 (PV9000 Enhancements)
            ExecuteConversionSentence("UPDATE FUNC SET REPEATABILITYFORMULACODE = 11", connection, transaction)
            ' Every FUNCHISTORY row is overwritten with 11, whatever value it held.
            ExecuteConversionSentence("UPDATE FUNCHISTORY SET REPEATABILITYFORMULACODE = 11", connection, transaction)

            ' Oracle branch: each new table with an auto-numbered CODE gets a sequence and a
            ' BEFORE INSERT trigger, matching IDENTITY(1,1) in the other branch. Creation
            ' order matters. CALREPEATAVERAGE comes first because both result tables reference
            ' it.
            If ValleRo.Helpers.IsOracle Then
                ' The builder is cleared before the CREATE TABLE. It last held the STDRANGE
                ' UPDATE.
                sql.Length = 0
                ' Inside With, each .Append line acts on the builder without naming it.
                With sql
                    ' CODE is not declared NOT NULL, but the primary key on it implies it.
                    .Append("CREATE TABLE CALREPEATAVERAGE (CODE NUMBER(10), EVENTCODE NUMBER(10) NOT NULL, ")
                    ' ASFOUND is NOT NULL, so every average row must state its calibration
                    ' phase.
                    .Append("ASFOUND NUMBER(10) NOT NULL, MAXERROR FLOAT(53), CALPASSED NUMBER(3), AVERAGESPANERROR FLOAT(53), ")
                    ' CALPASSED is NUMBER(3) here and tinyint on the other branch. Only values
                    ' from 0 to 255 fit both.
                    .Append("AVERAGEZEROERROR FLOAT(53), MAXIMUMHYSTERESIS FLOAT(53), MAXIMUMNONLINEARITY FLOAT(53), ICALIBTEMP FLOAT(53), ")
                    ' ICALIBTEMP, OCALIBTEMP, RJTEMP, DEVTEMP and ENVTEMP share the single
                    ' TEMPUNCODE, the same one-unit arrangement the loop applies to each repeat
                    ' row.
                    .Append("OCALIBTEMP FLOAT(53), RJTEMP FLOAT(53), DEVTEMP FLOAT(53), ENVTEMP FLOAT(53), TEMPUNCODE NUMBER(10), ")
                    .Append("ENVHUMI FLOAT(53), ENVPRESSURE FLOAT(53), ENVPUNITCODE NUMBER(10), ")
                    ' The eight uncertainty-variable columns are nullable FLOAT(53) with no key.
                    ' Nothing in this method writes them directly.
                    .Append("INPUTUNCERTAINTYVARIABLE1 FLOAT(53), INPUTUNCERTAINTYVARIABLE2 FLOAT(53), ")
                    .Append("INPUTUNCERTAINTYVARIABLE3 FLOAT(53), INPUTUNCERTAINTYVARIABLE4 FLOAT(53), OUTPUTUNCERTAINTYVARIABLE1 FLOAT(53), ")
                    .Append("OUTPUTUNCERTAINTYVARIABLE2 FLOAT(53), OUTPUTUNCERTAINTYVARIABLE3 FLOAT(53), OUTPUTUNCERTAINTYVARIABLE4 FLOAT(53), ")
                    ' The key is named here, so on Oracle it is PK_CALREPEATAVERAGE. The other
                    ' branch declares PRIMARY KEY inline without a name, so that server generates
                    ' the name.
                    .Append("CONSTRAINT PK_CALREPEATAVERAGE PRIMARY KEY(CODE), ")
                    ' There is no space before REFERENCES. Oracle still parses it, because the
                    ' closing parenthesis ends the column list.
                    .Append("CONSTRAINT FK_CALREPAVG_EVENTHISTORY FOREIGN KEY(EVENTCODE)REFERENCES EVENTHISTORY(EVENTCODE), ")
                    .Append("CONSTRAINT FK_CALREPAVG_TEMPUNIT FOREIGN KEY(TEMPUNCODE)REFERENCES MEASUNIT(CODE), ")
                    ' The final fragment closes both the constraint and the column list with two
                    ' parentheses.
                    .Append("CONSTRAINT FK_CALREPAVG_ENVPRESSUNIT FOREIGN KEY(ENVPUNITCODE)REFERENCES MEASUNIT(CODE))")
                End With
                ' The table must exist before its sequence, trigger and the two tables that
                ' reference it.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' Sequence numbers start at 1 and are never reused (NOCYCLE). With CACHE
                    ' 20, cached numbers not yet used are lost when the instance restarts.
                    ' CODE values can therefore have gaps and must not be assumed consecutive.
                    .Append("CREATE SEQUENCE S_CALREPEATAVERAGE INCREMENT BY 1 START WITH 1 ")
                    ' The sequence allows values far past NUMBER(10). The CODE column, which holds
                    ' at most ten digits, sets the real ceiling.
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    ' NOORDER means numbers are not promised in request order across instances.
                    ' Together with CACHE 20, a larger CODE does not imply a later insert.
                    .Append("CACHE 20 NOORDER ")
                End With
                ' The sequence comes before the trigger, so the trigger that names it compiles
                ' without errors.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' The trigger shares the table's name. Oracle keeps triggers in a
                    ' namespace separate from tables, so the names do not clash. :new.CODE is
                    ' always overwritten from the sequence, so any CODE supplied on insert is
                    ' ignored.
                    .Append("CREATE TRIGGER CALREPEATAVERAGE BEFORE ")
                    ' BEFORE INSERT FOR EACH ROW fires once per inserted row, so a multi-row
                    ' INSERT draws one sequence number per row.
                    .Append("INSERT ON CALREPEATAVERAGE ")
                    ' BEGIN opens a PL/SQL block, which the END; fragment closes.
                    .Append("FOR EACH ROW BEGIN ")
                    ' dual is Oracle's one-row table, so SELECT INTO yields exactly one value.
                    .Append("select S_CALREPEATAVERAGE.nextval into :new.CODE from dual; ")
                    ' The semicolon after END belongs to the PL/SQL block and must stay. The
                    ' plain SQL statements are sent without one.
                    .Append("END; ")
                End With
                ' The trigger text goes through the same ExecuteConversionSentence as the plain
                ' DDL.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' Each regular and switch average row belongs to one CALREPEATAVERAGE row
                    ' through the NOT NULL AVERAGEREPEATCODE key.
                    .Append("CREATE TABLE REGULARAVERAGERESULT (CODE NUMBER(10), AVERAGEREPEATCODE NUMBER(10) NOT NULL, ")
                    ' INPUTRESOL and OUTPUTRESOL pair an integer resolution with each FLOAT value,
                    ' the same value-plus-resolution pairing the loop reads from result point
                    ' rows.
                    .Append("INPUT FLOAT(53), INPUTRESOL NUMBER(10), IMODULEUNCERTAINTY FLOAT(53), OUTPUT FLOAT(53), OUTPUTRESOL NUMBER(10), OMODULEUNCERTAINTY FLOAT(53), ")
                    ' ERRCALC and POINTPASSED are NUMBER(3), with tinyint as the counterpart on
                    ' the other branch.
                    .Append("ERRCALC NUMBER(3), ABSOLUTEERROR FLOAT(53), ERRORVALUE FLOAT(53), POINTPASSED NUMBER(3), EXPANDEDUNCERTAINTY FLOAT(53), STDDEVIATION FLOAT(53), ")
                    .Append("ABSOLUTESTDDEVIATION FLOAT(53), ABSOLUTESTDDEVIATIONOFAVERAGE FLOAT(53), ")
                    .Append("CONSTRAINT PK_REGULARAVERAGERESULT PRIMARY KEY(CODE), ")
                    ' This key needs CALREPEATAVERAGE to exist already, so this table is created
                    ' after it.
                    .Append("CONSTRAINT FK_REGULARAVGRES_CALREPAVG FOREIGN KEY(AVERAGEREPEATCODE) REFERENCES CALREPEATAVERAGE(CODE)) ")
                End With
                ' REGULARAVERAGERESULT is created before its own sequence and trigger, following
                ' the CALREPEATAVERAGE pattern.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' Same settings as S_CALREPEATAVERAGE. Each table has its own sequence, so
                    ' CODE values are numbered per table.
                    .Append("CREATE SEQUENCE S_REGULARAVERAGERESULT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ' Created before the REGULARAVERAGERESULT trigger that names it.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' The trigger has the same name as its table, like the CALREPEATAVERAGE
                    ' trigger.
                    .Append("CREATE TRIGGER REGULARAVERAGERESULT BEFORE ")
                    .Append("INSERT ON REGULARAVERAGERESULT ")
                    .Append("FOR EACH ROW BEGIN ")
                    ' Draws from S_REGULARAVERAGERESULT, not from the CALREPEATAVERAGE sequence.
                    .Append("select S_REGULARAVERAGERESULT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ' After this, inserts into REGULARAVERAGERESULT get CODE values from the sequence.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' Every Append fragment ends with a comma or a space so column definitions
                    ' do not run together when joined. Keep that when splitting or editing
                    ' these lines.
                    .Append("CREATE TABLE SWITCHAVERAGERESULT (CODE NUMBER(10), AVERAGEREPEATCODE NUMBER(10) NOT NULL, ")
                    ' The SET columns hold value, resolution, uncertainties, error and pass flag
                    ' for the set point.
                    .Append("SETVALUE FLOAT(53), SETRESOL NUMBER(10), SETMODULEUNCERTAINTY FLOAT(53), SETEXPANDEDUNCERTAINTY FLOAT(53), SETERRCALC NUMBER(3), ")
                    .Append("ABSOLUTESETERROR FLOAT(53), SETERRORVALUE FLOAT(53), SETPASSED NUMBER(3), SETSTDDEVIATION FLOAT(53), ABSOLUTESETSTDDEVIATION FLOAT(53), ABSOLUTESETSTDDEVOFAVERAGE FLOAT(53),")
                    ' The RESET columns repeat the SET layout in the same order.
                    .Append("RESETVALUE FLOAT(53), RESETRESOL NUMBER(10), RESETMODULEUNCERTAINTY FLOAT(53), RESETEXPANDEDUNCERTAINTY FLOAT(53), RESETERRCALC NUMBER(3), ")
                    .Append("ABSOLUTERESETERROR FLOAT(53), RESETERRORVALUE FLOAT(53), RESETPASSED NUMBER(3), RESETSTDDEVIATION FLOAT(53), ABSOLUTERESETSTDDEVIATION FLOAT(53), ABSOLUTERESETSTDDEVOFAVERAGE FLOAT(53), ")
                    ' DEADBAND and DEADBANDSTDDEVIATION have no SET or RESET form.
                    .Append("DEADBAND FLOAT(53), DEADBANDSTDDEVIATION FLOAT(53),")
                    .Append("CONSTRAINT PK_SWITCHAVERAGERESULT PRIMARY KEY(CODE), ")
                    ' Like the regular table, each switch average row belongs to one
                    ' CALREPEATAVERAGE row.
                    .Append("CONSTRAINT FK_SWITCHAVGRES_CALREPAVG FOREIGN KEY(AVERAGEREPEATCODE) REFERENCES CALREPEATAVERAGE(CODE)) ")
                End With
                ' SWITCHAVERAGERESULT also needs CALREPEATAVERAGE to exist.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' This is the third sequence, with the same bounds, cache and order settings.
                    .Append("CREATE SEQUENCE S_SWITCHAVERAGERESULT INCREMENT BY 1 START WITH 1 ")
                    .Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ")
                    .Append("CACHE 20 NOORDER ")
                End With
                ' Created before the SWITCHAVERAGERESULT trigger that names it.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' The last trigger, with the same body shape as the other two.
                    .Append("CREATE TRIGGER SWITCHAVERAGERESULT BEFORE ")
                    .Append("INSERT ON SWITCHAVERAGERESULT ")
                    .Append("FOR EACH ROW BEGIN ")
                    .Append("select S_SWITCHAVERAGERESULT.nextval into :new.CODE from dual; ")
                    .Append("END; ")
                End With
                ' After this, all three new result tables number CODE from their own sequences.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' The access tables have no primary key, and both columns allow NULL. The
                    ' schema does not stop duplicate (PLANTCODE, PGRPCODE) pairs, and the same
                    ' holds for the four tables below.
                    .Append("CREATE TABLE PLANTACCESSIBILITY (PLANTCODE NUMBER(10), CONSTRAINT FK_PLANTACCESS_PLANTSTRUCT FOREIGN KEY(PLANTCODE) REFERENCES PLANTSTRUCTURE(CODE), ")
                    ' PGRPCODE follows the first constraint. Oracle lets column definitions and
                    ' out-of-line constraints alternate in the list.
                    .Append("PGRPCODE NUMBER(10), CONSTRAINT FK_PLANTACCESSIBILITY_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ' PLANTACCESSIBILITY references PLANTSTRUCTURE(CODE) and PERSONGROUP(CODE).
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' POSITIONACCESSIBILITY keys on POSITION(POSCODE), POSITION's own key column.
                    .Append("CREATE TABLE POSITIONACCESSIBILITY (POSCODE NUMBER(10), CONSTRAINT FK_POSITIONACCESS_POSITION FOREIGN KEY(POSCODE) REFERENCES POSITION(POSCODE), ")
                    .Append("PGRPCODE NUMBER(10), CONSTRAINT FK_POSACCESSIBILITY_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ' POSITIONACCESSIBILITY follows the same two-column layout as PLANTACCESSIBILITY.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' DEVICEACCESSIBILITY keys on DEVICE(DEVCODE).
                    .Append("CREATE TABLE DEVICEACCESSIBILITY (DEVCODE NUMBER(10), CONSTRAINT FK_DEVACCESSIBILITY_DEVICE FOREIGN KEY(DEVCODE) REFERENCES DEVICE(DEVCODE), ")
                    .Append("PGRPCODE NUMBER(10), CONSTRAINT FK_DEVACCESSIBILITY_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ' DEVICEACCESSIBILITY has the same layout, with DEVCODE as the first column.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' On Oracle the PERSONGROUP key here is named FK_CALACCESSIBILITY_PGRP.
                    .Append("CREATE TABLE CALIBRATORACCESSIBILITY (CALIBRATORCODE NUMBER(10), CONSTRAINT FK_CALACCESSIBILITY_CAL FOREIGN KEY(CALIBRATORCODE) REFERENCES CALIBRATOR(CODE), ")
                    .Append("PGRPCODE NUMBER(10), CONSTRAINT FK_CALACCESSIBILITY_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ' CALIBRATORACCESSIBILITY has the same layout as the other access tables.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' CALMODULEACCESSIBILITY keys on CALMODULE(CODE).
                    .Append("CREATE TABLE CALMODULEACCESSIBILITY (CALMODULECODE NUMBER(10), CONSTRAINT FK_CALMODULEACCESS_CALMODULE FOREIGN KEY(CALMODULECODE) REFERENCES CALMODULE(CODE), ")
                    .Append("PGRPCODE NUMBER(10), CONSTRAINT FK_CALMODULEACCESS_PGRP FOREIGN KEY(PGRPCODE) REFERENCES PERSONGROUP(CODE))")
                End With
                ' This is the last table of the Oracle branch. Both branches continue with the
                ' REPORTEXCLUDE inserts.
                ExecuteConversionSentence(sql.ToString, connection, transaction)
            Else
                ' IDENTITY(1,1) numbers CODE from 1 here, the counterpart of the Oracle
                ' sequence and trigger. Some constraint names differ from the Oracle branch:
                ' FK_CALREPEATAVERAGE_ENVPRESSUNIT versus FK_CALREPAVG_ENVPRESSUNIT, and
                ' FK_CALIBRATORACCESSIBILITY_PERSONGROUP versus FK_CALACCESSIBILITY_PGRP. Any
                ' later step that drops one of these by name needs the name used on each
                ' database.
                sql.Length = 0
                ' Cleared as on the Oracle branch.
                With sql
                    ' With IDENTITY, explicit CODE values are rejected unless IDENTITY_INSERT is
                    ' on. The unnamed PRIMARY KEY gets a generated name and is clustered by
                    ' default.
                    .Append("CREATE TABLE CALREPEATAVERAGE (CODE int IDENTITY(1,1) PRIMARY KEY, EVENTCODE int NOT NULL ")
                    ' A column-level key: FOREIGN KEY without a column list applies to EVENTCODE.
                    .Append("CONSTRAINT FK_CALREPAVG_EVENTHISTORY FOREIGN KEY REFERENCES EVENTHISTORY(EVENTCODE) NOT FOR REPLICATION, ")
                    ' ASFOUND is int NOT NULL here, matching NUMBER(10) NOT NULL on Oracle.
                    .Append("ASFOUND int NOT NULL, MAXERROR float, CALPASSED tinyint, AVERAGESPANERROR float, ")
                    .Append("AVERAGEZEROERROR float, MAXIMUMHYSTERESIS float, MAXIMUMNONLINEARITY float, ICALIBTEMP float, ")
                    .Append("OCALIBTEMP float, RJTEMP float, DEVTEMP float, ENVTEMP float, TEMPUNCODE int ")
                    ' There is no space after the comma. The next fragment begins the ENVHUMI
                    ' column directly.
                    .Append("CONSTRAINT FK_CALREPAVG_TEMPUNIT FOREIGN KEY REFERENCES MEASUNIT(CODE) NOT FOR REPLICATION,")
                    .Append("ENVHUMI float, ENVPRESSURE float, ENVPUNITCODE int ")
                    ' This key name differs from the Oracle FK_CALREPAVG_ENVPRESSUNIT.
                    .Append("CONSTRAINT FK_CALREPEATAVERAGE_ENVPRESSUNIT FOREIGN KEY REFERENCES MEASUNIT(CODE) NOT FOR REPLICATION,")
                    .Append("INPUTUNCERTAINTYVARIABLE1 float, INPUTUNCERTAINTYVARIABLE2 float, ")
                    .Append("INPUTUNCERTAINTYVARIABLE3 float, INPUTUNCERTAINTYVARIABLE4 float, OUTPUTUNCERTAINTYVARIABLE1 float, ")
                    ' This table has no out-of-line constraints. Its only keys are the three
                    ' column-level ones.
                    .Append("OUTPUTUNCERTAINTYVARIABLE2 float, OUTPUTUNCERTAINTYVARIABLE3 float, OUTPUTUNCERTAINTYVARIABLE4 float) ")
                End With
                ' REGULARAVERAGERESULT and SWITCHAVERAGERESULT both reference this table, so it is
                ' created first.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' AVERAGEREPEATCODE is NOT NULL here too, with its key declared inline.
                    .Append("CREATE TABLE REGULARAVERAGERESULT (CODE int IDENTITY(1,1) PRIMARY KEY, AVERAGEREPEATCODE int NOT NULL ")
                    .Append("CONSTRAINT FK_REGULARAVGRES_CALREPAVG FOREIGN KEY REFERENCES CALREPEATAVERAGE(CODE) NOT FOR REPLICATION, ")
                    .Append("INPUT float, INPUTRESOL int, IMODULEUNCERTAINTY float, OUTPUT float, OUTPUTRESOL int, OMODULEUNCERTAINTY float, ")
                    .Append("ERRCALC tinyint, ABSOLUTEERROR float, ERRORVALUE float, POINTPASSED tinyint, EXPANDEDUNCERTAINTY float, STDDEVIATION float, ")
                    ' The columns and their order match the Oracle REGULARAVERAGERESULT.
                    .Append("ABSOLUTESTDDEVIATION float, ABSOLUTESTDDEVIATIONOFAVERAGE float)")
                End With
                ' REGULARAVERAGERESULT now exists on this branch.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' The switch table follows the same inline key pattern.
                    .Append("CREATE TABLE SWITCHAVERAGERESULT (CODE int IDENTITY(1,1) PRIMARY KEY, AVERAGEREPEATCODE int NOT NULL ")
                    .Append("CONSTRAINT FK_SWITCHAVGRES_CALREPAVG FOREIGN KEY REFERENCES CALREPEATAVERAGE(CODE) NOT FOR REPLICATION, ")
                    .Append("SETVALUE float, SETRESOL int, SETMODULEUNCERTAINTY float, SETEXPANDEDUNCERTAINTY float, SETERRCALC tinyint, ")
                    .Append("ABSOLUTESETERROR float, SETERRORVALUE float, SETPASSED tinyint, SETSTDDEVIATION float, ABSOLUTESETSTDDEVIATION float, ABSOLUTESETSTDDEVOFAVERAGE float,")
                    .Append("RESETVALUE float, RESETRESOL int, RESETMODULEUNCERTAINTY float, RESETEXPANDEDUNCERTAINTY float, RESETERRCALC tinyint, ")
                    .Append("ABSOLUTERESETERROR float, RESETERRORVALUE float, RESETPASSED tinyint, RESETSTDDEVIATION float, ABSOLUTERESETSTDDEVIATION float, ABSOLUTERESETSTDDEVOFAVERAGE float, ")
                    ' DEADBAND and DEADBANDSTDDEVIATION close the column list, as on Oracle.
                    .Append("DEADBAND float, DEADBANDSTDDEVIATION float)")
                End With
                ' All three result tables are numbered by IDENTITY on this branch.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' Each column carries its own key, so the columns need no separate constraint
                    ' entries.
                    .Append("CREATE TABLE PLANTACCESSIBILITY (PLANTCODE int CONSTRAINT FK_PLANTACCESS_PLANTSTRUCT FOREIGN KEY REFERENCES PLANTSTRUCTURE(CODE) NOT FOR REPLICATION, ")
                    .Append("PGRPCODE int CONSTRAINT FK_PLANTACCESSIBILITY_PGRP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION)")
                End With
                ' PLANTACCESSIBILITY is created without a primary key on this branch too.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' POSITIONACCESSIBILITY keys on POSITION(POSCODE).
                    .Append("CREATE TABLE POSITIONACCESSIBILITY (POSCODE int CONSTRAINT FK_POSITIONACCESS_POSITION FOREIGN KEY REFERENCES POSITION(POSCODE) NOT FOR REPLICATION, ")
                    .Append("PGRPCODE int CONSTRAINT FK_POSACCESSIBILITY_PGRP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION)")
                End With
                ' POSITIONACCESSIBILITY has the same layout as on Oracle.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    ' DEVICEACCESSIBILITY keys on DEVICE(DEVCODE).
                    .Append("CREATE TABLE DEVICEACCESSIBILITY (DEVCODE int CONSTRAINT FK_DEVACCESSIBILITY_DEVICE FOREIGN KEY REFERENCES DEVICE(DEVCODE) NOT FOR REPLICATION, ")
                    .Append("PGRPCODE int CONSTRAINT FK_DEVACCESSIBILITY_PGRP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION)")
                End With
                ' DEVICEACCESSIBILITY has the same layout as on Oracle.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    .Append("CREATE TABLE CALIBRATORACCESSIBILITY (CALIBRATORCODE int CONSTRAINT FK_CALACCESSIBILITY_CAL FOREIGN KEY REFERENCES CALIBRATOR(CODE) NOT FOR REPLICATION, ")
                    ' The PERSONGROUP key name here differs from the Oracle name.
                    .Append("PGRPCODE int CONSTRAINT FK_CALIBRATORACCESSIBILITY_PERSONGROUP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION)")
                End With
                ' CALIBRATORACCESSIBILITY has the same layout as on Oracle.
                ExecuteConversionSentence(sql.ToString, connection, transaction)

                sql.Length = 0
                With sql
                    .Append("CREATE TABLE CALMODULEACCESSIBILITY (CALMODULECODE int CONSTRAINT FK_CALMODULEACCESS_CALMODULE FOREIGN KEY REFERENCES CALMODULE(CODE) NOT FOR REPLICATION, ")
                    ' CALMODULEACCESSIBILITY's keys use the same names on both branches.
                    .Append("PGRPCODE int CONSTRAINT FK_CALMODULEACCESS_PGRP FOREIGN KEY REFERENCES PERSONGROUP(CODE) NOT FOR REPLICATION)")
                End With
                ' This is the last table on this branch.
                ExecuteConversionSentence(sql.ToString, connection, transaction)
            End If

            'Exclude the technical fields from reports.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALREPEATAVERAGE','CODE')", connection, transaction)
            ' The key and unit-code columns of the new tables are kept out of reports.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALREPEATAVERAGE','EVENTCODE')", connection, transaction)
            ' TEMPUNCODE and ENVPUNITCODE are the unit-code columns of CALREPEATAVERAGE.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALREPEATAVERAGE','TEMPUNCODE')", connection, transaction)
            ' These rows are inserted on both branches after the tables exist.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('CALREPEATAVERAGE','ENVPUNITCODE')", connection, transaction)
            ' REGULARAVERAGERESULT gets the same treatment for CODE and AVERAGEREPEATCODE.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('REGULARAVERAGERESULT','CODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('REGULARAVERAGERESULT','AVERAGEREPEATCODE')", connection, transaction)
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('SWITCHAVERAGERESULT','CODE')", connection, transaction)
            ' This is the last statement before the commit. Everything up to here becomes
            ' permanent together.
            ExecuteConversionSentence("INSERT INTO REPORTEXCLUDE(TABLENAME,FIELDNAME) VALUES('SWITCHAVERAGERESULT','AVERAGEREPEATCODE')", connection, transaction)

            ' This ends the schema part and makes every statement above permanent. On Oracle
            ' the DDL statements had already committed one by one. From here until the
            ' BeginTransaction below, the variable 'transaction' refers to a finished
            ' transaction.
            transaction.Commit()

            ' This read sits between the commit and BeginTransaction, so the connection has no
            ' pending transaction and the commands inside need no Transaction set. After
            ' BeginTransaction, OleDb refuses any command on this connection that does not
            ' carry the new transaction. The "1.15" literal is passed through as the version
            ' argument.
            Dim bxbVersion As String = "1.15"
            ' calibratorList is read once for the whole recalculation.
            Dim calibratorList As ValtaRa.CalibratorList
            ' The list returned here goes only to _saveAverageResult, once per event.
            calibratorList = Me._getCalibratorList(False, connection, True, True, bxbVersion)

            ' This is the transaction for the recalculation. Every result update and average
            ' save in the loop runs inside it.
            transaction = connection.BeginTransaction
            ' A second connection reads function and entity history without a transaction.
            ' Once BeginTransaction has run, the main connection cannot execute commands
            ' outside that transaction. This second connection is closed after the loop.
            Dim connectionString As String = Me._getConnectionString()
            ' The second connection uses the same string from _getConnectionString, so it reaches
            ' the same database as the main one.
            Dim conn As New OleDbConnection(connectionString)

            ' The second connection is opened before the loop and closed after it.
            conn.Open()

            ' A single reader variable serves every query in the loop, so each reader is closed
            ' before the next is assigned.
            Dim dataReader As IDataReader = Nothing
            ' Holds the event codes as boxed Integers. All codes are read first so the reader
            ' is closed before the loop runs other commands on the same connection.
            Dim listOfEventCodes As New ArrayList

            ' Section 1
            ' For all events create an average repeat
            ' Read in the list of event codes
            cmdGetEventCodes.Connection = connection
            ' These command objects are shared fields, so Connection and Transaction are set
            ' again on every use. The transaction object changed at BeginTransaction above, so
            ' any earlier assignment is stale.
            cmdGetEventCodes.Transaction = transaction
            ' This Try covers only the reading of event codes.
            Try
                ' An empty result leaves the list empty. The loop below then does nothing, and
                ' only the progress update follows.
                dataReader = cmdGetEventCodes.ExecuteReader(CommandBehavior.SingleResult)
                ' A value that does not convert to Integer throws. The empty catch then ends
                ' reading, and the loop works only on the codes collected up to that row.
                Do While dataReader.Read
                    ' The reader's value is converted to Integer and stored boxed in the
                    ' ArrayList.
                    listOfEventCodes.Add(CType(dataReader("EVENTCODE"), Integer))
                Loop

            Catch ex As Exception

            Finally
                dataReader.Close()
            End Try

            Dim i As Integer = 0
            Dim count As Integer = listOfEventCodes.Count
            ' Events are processed in reader order. The list is not changed while For Each walks
            ' it.
            For Each eventCode As Integer In listOfEventCodes
                ' An exception anywhere in one event ends work on that event, and the loop
                ' continues with the next. Statements already executed for that event stay in
                ' the transaction.
                Try
                    ' i is raised before anything can throw, so it counts every event that is
                    ' attempted, failed ones included.
                    i += 1
                    ' A fresh object for each event, so data read for one event cannot leak into
                    ' the next. The three reader calls all fill this same object.
                    Dim selectedFunction As New PrivoTia.PelbeRia
                    ' tmpData starts as Nothing for each event and is passed to
                    ' _readFunctionBaseData and then _readFunctionAditionalData, so those two
                    ' calls share it.
                    Dim tmpData As ValtaRa.TemporaryDataBasket = Nothing
                    ' Get the function history data
                    cmdSelectFuncHistory.Connection = conn
                    ' OleDb binds parameters by position. The name only selects the entry in
                    ' the Parameters collection.
                    cmdSelectFuncHistory.Parameters("EVENTCODE").Value = eventCode
                    ' Fills selectedFunction and tmpData from the function history of this
                    ' event, read over the second connection.
                    Call Me._readFunctionBaseData(cmdSelectFuncHistory.ExecuteReader, selectedFunction, tmpData)

                    ' Get the entities of the function
                    cmdSelectEntitiesHistory.Connection = conn
                    ' EVENTCODE is set on this command before each ExecuteReader, the same way as
                    ' for the function history.
                    cmdSelectEntitiesHistory.Parameters("EVENTCODE").Value = eventCode
                    ' _getEntities also receives conn, so the entity reads stay on the second
                    ' connection.
                    Call Me._getEntities(cmdSelectEntitiesHistory.ExecuteReader, selectedFunction, conn, False)

                    ' Runs after the entities are loaded, with True, the event code, both objects
                    ' and conn.
                    Call Me._readFunctionAditionalData(True, eventCode, selectedFunction, tmpData, conn)

                    ' Get the repeat results
                    Dim procedure As ValtaRa.CalnProcedure = Nothing
                    ' Procedure history is read on the main connection inside the new
                    ' transaction, unlike the function reads above.
                    cmdSelectProcedureHistory.Connection = connection
                    ' The transaction must be set because OleDb refuses commands on a connection
                    ' with a pending local transaction unless they carry it.
                    cmdSelectProcedureHistory.Transaction = transaction
                    ' EVENTCODE selects this event's procedure history.
                    cmdSelectProcedureHistory.Parameters("EVENTCODE").Value = eventCode

                    ' SingleResult asks for one result set. Only the first row is used.
                    dataReader = cmdSelectProcedureHistory.ExecuteReader(CommandBehavior.SingleResult)
                    ' With no procedure history row, procedure stays Nothing, and the
                    ' EventResult below is built with Nothing.
                    If dataReader.Read Then

                        ' IsSwitch comes from the function history and decides three later
                        ' choices: the procedure class here, the result point table read, and
                        ' which expanded-uncertainty update runs.
                        If selectedFunction.IsSwitch Then
                            'Add fields for Switch Procedure
                            procedure = New ValtaRa.CalnProcedureSwitch(selectedFunction, 0, String.Empty)
                            ' Switch procedures reference their points by the input, where the
                            ' set point lies. The two error-direction codes are cast straight to
                            ' the enum without a range check.
                            procedure.CalnPointsRef = ValtaRa.Constants.EntityRoles.Input
                            ' The variable is declared as CalnProcedure, so each line casts back
                            ' to CalnProcedureSwitch. The object was created as one just above.
                            CType(procedure, ValtaRa.CalnProcedureSwitch).ErrDirecnSet = CType(AldeNex.ReadDb.GetInt32(dataReader, "SWSETERRDIRCODE"), ValtaRa.CalnProcedureSwitch.ErrorDirections)
                            ' The reset direction comes from SWRESETERRDIRCODE, separate from the
                            ' set direction.
                            CType(procedure, ValtaRa.CalnProcedureSwitch).ErrDirecnReset = CType(AldeNex.ReadDb.GetInt32(dataReader, "SWRESETERRDIRCODE"), ValtaRa.CalnProcedureSwitch.ErrorDirections)

                        Else
                            ' Non-switch procedure. SCALABILITYCODE is cast straight to
                            ' ScalabilityModes without a range check.
                            procedure = New ValtaRa.CalnProcedureXmtr(selectedFunction, 0, String.Empty, CType(AldeNex.ReadDb.GetInt32(dataReader, "SCALABILITYCODE"), ValtaRa.Constants.ScalabilityModes))

                        End If

                        ' Error limits are rebuilt from the function's input and output
                        ' ranges.
                        procedure.ErrLimits = New ValtaRa.MaximumErrorLimits(Nothing, selectedFunction.ErrCalculation, procedure.InstruFunction.Input.Range, procedure.InstruFunction.Output.Range)
                        ' ERRORTYPECODE is cast to ErrorLimitTypes after the limits object is
                        ' built, so the constructor never sees it.
                        procedure.ErrLimits.ValuesType = CType(AldeNex.ReadDb.GetInt32(dataReader, "ERRORTYPECODE"), ValtaRa.Constants.ErrorLimitTypes)
                        ' Exactly one reject limit comes from the row. The constant (Absolute)
                        ' error type uses the base-error column; all others use the relative-error
                        ' column. The other limit is set to 0.
                        If selectedFunction.ErrCalculation.DisplayErrorType = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                            ' Every Value built in this method uses UseAwayFromZeroRounding.
                            procedure.ErrLimits.RejectIfConstant = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "REJECTIFBASEERROR"), ValtaRa.Value.UseAwayFromZeroRounding)
                            ' A zeroed relative limit is set explicitly, so both limits always
                            ' hold a Value.
                            procedure.ErrLimits.RejectIfRelative = New ValtaRa.Value(0.0R, ValtaRa.Value.UseAwayFromZeroRounding)
                        Else
                            ' This is the relative-error case. REJECTIFRELATIVEERROR fills the
                            ' relative limit.
                            procedure.ErrLimits.RejectIfRelative = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "REJECTIFRELATIVEERROR"), ValtaRa.Value.UseAwayFromZeroRounding)
                            ' The unused constant limit is set to 0 here as well.
                            procedure.ErrLimits.RejectIfConstant = New ValtaRa.Value(0.0R, ValtaRa.Value.UseAwayFromZeroRounding)
                        End If


                    End If
                    ' The procedure reader is closed before the repeats reader opens on the same
                    ' connection.
                    dataReader.Close()
                    ' The EventResult is created even when no procedure row was found.
                    Dim eventResult As New ValtaRa.EventResult(procedure)
                    ' Repeats are read on the main connection inside the recalculation
                    ' transaction.
                    cmdGetEventRepeats.Connection = connection
                    ' The transaction is set again here because it is a shared command object.
                    cmdGetEventRepeats.Transaction = transaction
                    ' EVENTCODE selects every repeat of this event.
                    cmdGetEventRepeats.Parameters("EVENTCODE").Value = eventCode
                    ' Each row of this reader becomes one CalnRepeatResult.
                    dataReader = cmdGetEventRepeats.ExecuteReader(CommandBehavior.SingleResult)
                    Do While dataReader.Read
                        ' Each repeat is created with eventResult as its parent.
                        Dim calRepeatResult As New ValtaRa.CalnRepeatResult(eventResult)
                        ' RepeatCode is the value the second pass binds as REPEATCODE to fetch
                        ' this repeat's points.
                        calRepeatResult.RepeatCode = AldeNex.ReadDb.GetInt32(dataReader, "CODE")
                        ' ASFOUND = 1 means as-found. Every other value, 0 included, is
                        ' treated as as-left.
                        If AldeNex.ReadDb.GetInt32(dataReader, "ASFOUND") = 1 Then
                            ' The phase set here is what later pairs each repeat with an average
                            ' in avgList.
                            calRepeatResult.CalnPhase = ValtaRa.Constants.CalnPhases.AsFound
                        Else
                            ' Every ASFOUND value other than 1 leads here.
                            calRepeatResult.CalnPhase = ValtaRa.Constants.CalnPhases.AsLeft
                        End If

                        ' REPEATNO is copied as read. It is not renumbered here.
                        calRepeatResult.RepeatNr = AldeNex.ReadDb.GetInt32(dataReader, "REPEATNO")

                        ' Humidity is always taken in percent.
                        calRepeatResult.EnviHumidity = New ValtaRa.QuantityValue(ValtaRa.Unit.Percent, AldeNex.ReadDb.GetDouble(dataReader, "ENVHUMI"), 0)

                        'Read reading-point-linked data
                        Dim measureUnit As ValtaRa.MeasUnit = Nothing
                        ' Units are rebuilt from the PRESSUNIT_* and TEMPUNIT_* columns
                        ' returned by the repeats query, not looked up separately.
                        measureUnit = New ValtaRa.MeasUnit(AldeNex.ReadDb.GetInt32(dataReader, "PRESSUNIT_QUANTITYCODE"), AldeNex.ReadDb.GetInt32(dataReader, "PRESSUNIT_SYSTEMCODE"), AldeNex.ReadDb.GetString(dataReader, "PRESSUNIT_SYMBOL"), AldeNex.ReadDb.GetDouble(dataReader, "PRESSUNIT_FACTOR"), AldeNex.ReadDb.GetDouble(dataReader, "PRESSUNIT_CONSTANT"), AldeNex.ReadDb.GetInt32(dataReader, "PRESSUNIT_REFERUNITCODE"))
                        ' The pressure reads ENVPRESSURE together with the unit built just above.
                        calRepeatResult.EnviPressure = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "ENVPRESSURE"), ValtaRa.Value.UseAwayFromZeroRounding))
                        ' The temperature unit is built the same way from the TEMPUNIT_* columns
                        ' and used first for ENVTEMP.
                        measureUnit = New ValtaRa.MeasUnit(AldeNex.ReadDb.GetInt32(dataReader, "TEMPUNIT_QUANTITYCODE"), AldeNex.ReadDb.GetInt32(dataReader, "TEMPUNIT_SYSTEMCODE"), AldeNex.ReadDb.GetString(dataReader, "TEMPUNIT_SYMBOL"), AldeNex.ReadDb.GetDouble(dataReader, "TEMPUNIT_FACTOR"), AldeNex.ReadDb.GetDouble(dataReader, "TEMPUNIT_CONSTANT"), AldeNex.ReadDb.GetInt32(dataReader, "TEMPUNIT_REFERUNITCODE"))

                        ' ENVTEMP takes the unit just built. The other temperatures then reuse
                        ' that same unit.
                        calRepeatResult.EnviTemp = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "ENVTEMP"), ValtaRa.Value.UseAwayFromZeroRounding))
                        ' The row has a single temperature unit. Device, calibrator and
                        ' reference-junction temperatures all reuse the environment
                        ' temperature's unit.
                        measureUnit = calRepeatResult.EnviTemp.Unit
                        ' DEVTEMP fills InstruTemp.
                        calRepeatResult.InstruTemp = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "DEVTEMP"), ValtaRa.Value.UseAwayFromZeroRounding))
                        ' ICALIBTEMP and OCALIBTEMP fill the input and output calibrator
                        ' temperatures.
                        calRepeatResult.InCalibratorTemp = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "ICALIBTEMP"), ValtaRa.Value.UseAwayFromZeroRounding))
                        calRepeatResult.OutCalibratorTemp = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "OCALIBTEMP"), ValtaRa.Value.UseAwayFromZeroRounding))
                        ' RJTEMP is the last temperature and shares the same unit.
                        calRepeatResult.RJTemp = New ValtaRa.QuantityValue(measureUnit, New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "RJTEMP"), ValtaRa.Value.UseAwayFromZeroRounding))
                        ' Repeats are added in reader order, and the second pass and the averaging
                        ' walk them in this order.
                        eventResult.Repeats.Add(calRepeatResult)
                    Loop
                    ' The repeats reader is closed before any points reader opens.
                    dataReader.Close()

                    ' Result points are loaded in a second pass, after the repeats reader is
                    ' closed. Only one reader is open on the connection at any time.
                    For Each calRepeatResult As ValtaRa.CalnRepeatResult In eventResult.Repeats

                        ' Switch points come from the switch table. Regular points come from the
                        ' Else branch.
                        If selectedFunction.IsSwitch Then
                            ' The switch point command also runs on the main connection inside the
                            ' transaction.
                            cmdSelectSwitchResultPoint.Connection = connection
                            cmdSelectSwitchResultPoint.Transaction = transaction
                            ' This repeat's code selects its points.
                            cmdSelectSwitchResultPoint.Parameters("REPEATCODE").Value = calRepeatResult.RepeatCode
                            ' A new reader is opened for each repeat.
                            dataReader = cmdSelectSwitchResultPoint.ExecuteReader(CommandBehavior.SingleResult)
                            Do While dataReader.Read
                                ' The point variable is assigned through LastPoint, after Add.
                                Dim switchResultPoint As ValtaRa.ResultPointSwitch
                                ' The point is added first and then fetched with LastPoint.
                                ' The cast requires a switch function's ResultPoints to be a
                                ' ResultPointsListSwitch.
                                calRepeatResult.ResultPoints.Add(New ValtaRa.ResultPointSwitch(eventResult))
                                ' LastPoint returns the point just added, so the next assignments
                                ' fill that point.
                                switchResultPoint = CType(calRepeatResult.ResultPoints, ValtaRa.ResultPointsListSwitch).LastPoint
                                ' Remark carries the result row's CODE as text. The UPDATE
                                ' further down turns it back into the row key with CInt, so
                                ' Remark must not change for these points in between.
                                switchResultPoint.Remark = dataReader("CODE").ToString

                                ' Read the set-point variable
                                Dim setVariable As ValtaRa.Variable = switchResultPoint.SetPoint
                                ' Each row supplies exactly one calibrator ID and one module
                                ' ID for each variable.
                                setVariable.Value = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "SETVALUE"), AldeNex.ReadDb.GetInt32(dataReader, "SETRESOL"), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' Up to 2 calibrator-id's.
                                setVariable.CalibratorID.Add(New ValtaRa.CalibratorID(AldeNex.ReadDb.GetString(dataReader, "ICALMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "ICALMODEL"), AldeNex.ReadDb.GetString(dataReader, "ICALSERNO")))
                                'Up to 2 module id's
                                setVariable.ModuleID.Add(New ValtaRa.ModuleID(AldeNex.ReadDb.GetString(dataReader, "IMODMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "IMODMODEL"), AldeNex.ReadDb.GetString(dataReader, "IMODSERNO")))

                                ' The Value is built from the text form of the stored double
                                ' (CStr, current culture), not from the double itself.
                                ' Whatever resolution results is capped at 5.
                                Dim setModUncertVal As New ValtaRa.Value(CStr(AldeNex.ReadDb.GetDouble(dataReader, "SETUNCERT")), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' Only resolutions above 5 are lowered: a Value reporting 7
                                ' becomes 5, and one reporting 2 stays 2.
                                If setModUncertVal.Resolution > 5 Then setModUncertVal.Resolution = 5
                                ' The list is created on first use, and each row appends one
                                ' entry.
                                If setVariable.ModuleUncertainty Is Nothing Then setVariable.ModuleUncertainty = New Generic.List(Of ValtaRa.Value)
                                ' Each row adds one entry to the set variable's list.
                                setVariable.ModuleUncertainty.Add(setModUncertVal)
                                ' Setting the local to Nothing drops only this name; the variable
                                ' stays attached to the point through SetPoint.
                                setVariable = Nothing

                                ' Read the reset-point variable
                                Dim resetVariable As ValtaRa.Variable = switchResultPoint.ResetPoint
                                ' The reset side reads RESETVALUE and RESETRESOL with the OCAL*
                                ' and OMOD* identity columns, where the set side used ICAL* and
                                ' IMOD*.
                                resetVariable.Value = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "RESETVALUE"), AldeNex.ReadDb.GetInt32(dataReader, "RESETRESOL"), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' Up to 2 calibrator-id's
                                resetVariable.CalibratorID.Add(New ValtaRa.CalibratorID(AldeNex.ReadDb.GetString(dataReader, "OCALMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "OCALMODEL"), AldeNex.ReadDb.GetString(dataReader, "OCALSERNO")))
                                ' Up to 2 module id's
                                resetVariable.ModuleID.Add(New ValtaRa.ModuleID(AldeNex.ReadDb.GetString(dataReader, "OMODMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "OMODMODEL"), AldeNex.ReadDb.GetString(dataReader, "OMODSERNO")))

                                ' The first ModuleUncertainty in the set-variable wil contain the module uncertainty of the set-module
                                ' The second ModuleUncertainty in the reset-variable wil contain the module uncertainty of the reset-module
                                Dim resetModUncertVal As New ValtaRa.Value(CStr(AldeNex.ReadDb.GetDouble(dataReader, "RESETUNCERT")), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' The reset uncertainty is capped at 5 like the set one.
                                If resetModUncertVal.Resolution > 5 Then resetModUncertVal.Resolution = 5
                                ' The list is created on first use, as on the set side.
                                If resetVariable.ModuleUncertainty Is Nothing Then resetVariable.ModuleUncertainty = New Generic.List(Of ValtaRa.Value)
                                ' Each row adds one entry to the reset variable's list.
                                resetVariable.ModuleUncertainty.Add(resetModUncertVal)
                                ' This clears only the local name, as on the set side.
                                resetVariable = Nothing

                            Loop
                        Else
                            ' The regular point command runs on the main connection as well.
                            cmdSelectRegularResultPoint.Connection = connection
                            cmdSelectRegularResultPoint.Transaction = transaction
                            ' This repeat's code selects its points.
                            cmdSelectRegularResultPoint.Parameters("REPEATCODE").Value = calRepeatResult.RepeatCode
                            ' A new reader is opened for each repeat.
                            dataReader = cmdSelectRegularResultPoint.ExecuteReader(CommandBehavior.SingleResult)
                            Do While dataReader.Read
                                Dim regularResultPoint As ValtaRa.ResultPointXmtr
                                ' The point is added first and then fetched back through
                                ' LastPoint.
                                calRepeatResult.ResultPoints.Add(New ValtaRa.ResultPointXmtr(eventResult))
                                ' Same pattern as the switch case. A regular function's
                                ' ResultPoints must be a ResultPointsListXmtr for this cast.
                                regularResultPoint = CType(calRepeatResult.ResultPoints, ValtaRa.ResultPointsListXmtr).LastPoint

                                ' Remark carries this row's CODE for the expanded-uncertainty
                                ' UPDATE below. The same rule applies as for switch points.
                                regularResultPoint.Remark = dataReader("CODE").ToString

                                ' Read the input variable
                                Dim inputVariable As ValtaRa.Variable = regularResultPoint.InputVar
                                ' INPUT and INPUTRESOL supply value and resolution, the same pair
                                ' the new REGULARAVERAGERESULT table stores.
                                inputVariable.Value = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "INPUT"), AldeNex.ReadDb.GetInt32(dataReader, "INPUTRESOL"), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' Up to 2 calibrator-id's
                                inputVariable.CalibratorID.Add(New ValtaRa.CalibratorID(AldeNex.ReadDb.GetString(dataReader, "ICALMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "ICALMODEL"), AldeNex.ReadDb.GetString(dataReader, "ICALSERNO")))
                                'Up to 2 module id's
                                inputVariable.ModuleID.Add(New ValtaRa.ModuleID(AldeNex.ReadDb.GetString(dataReader, "IMODMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "IMODMODEL"), AldeNex.ReadDb.GetString(dataReader, "IMODSERNO")))

                                ' IUNCERT goes through CStr like the switch uncertainties, and its
                                ' resolution is capped at 5 on the next line. This variable is
                                ' later passed to ExpandedUncertainty.
                                Dim inputModUncertVal As New ValtaRa.Value(CStr(AldeNex.ReadDb.GetDouble(dataReader, "IUNCERT")), ValtaRa.Value.UseAwayFromZeroRounding)
                                If inputModUncertVal.Resolution > 5 Then inputModUncertVal.Resolution = 5
                                ' The list is created on first use, as for switch points.
                                If inputVariable.ModuleUncertainty Is Nothing Then inputVariable.ModuleUncertainty = New Generic.List(Of ValtaRa.Value)
                                ' Each row adds one input uncertainty.
                                inputVariable.ModuleUncertainty.Add(inputModUncertVal)
                                ' This clears only the local name.
                                inputVariable = Nothing

                                ' Read the output variable
                                Dim outputVariable As ValtaRa.Variable = regularResultPoint.OutputVar
                                ' The output side reads OUTPUT and OUTPUTRESOL.
                                outputVariable.Value = New ValtaRa.Value(AldeNex.ReadDb.GetDouble(dataReader, "OUTPUT"), AldeNex.ReadDb.GetInt32(dataReader, "OUTPUTRESOL"), ValtaRa.Value.UseAwayFromZeroRounding)
                                ' Up to 2 calibrator-id's
                                outputVariable.CalibratorID.Add(New ValtaRa.CalibratorID(AldeNex.ReadDb.GetString(dataReader, "OCALMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "OCALMODEL"), AldeNex.ReadDb.GetString(dataReader, "OCALSERNO")))
                                ' Up to 2 module id's
                                outputVariable.ModuleID.Add(New ValtaRa.ModuleID(AldeNex.ReadDb.GetString(dataReader, "OMODMANUFACTURER"), AldeNex.ReadDb.GetString(dataReader, "OMODMODEL"), AldeNex.ReadDb.GetString(dataReader, "OMODSERNO")))

                                ' OUNCERT goes through the same CStr and cap as the input.
                                Dim outputModUncertVal As New ValtaRa.Value(CStr(AldeNex.ReadDb.GetDouble(dataReader, "OUNCERT")), ValtaRa.Value.UseAwayFromZeroRounding)
                                If outputModUncertVal.Resolution > 5 Then outputModUncertVal.Resolution = 5
                                If outputVariable.ModuleUncertainty Is Nothing Then outputVariable.ModuleUncertainty = New Generic.List(Of ValtaRa.Value)
                                ' Each row adds one output uncertainty.
                                outputVariable.ModuleUncertainty.Add(outputModUncertVal)
                                ' This clears only the local name.
                                outputVariable = Nothing

                            Loop
                        End If

                        ' Closes this repeat's points reader before the next repeat opens another
                        ' on the same command.
                        dataReader.Close()

                    Next

                    ' Add the Average
                    Dim avgList As ValtaRa.CalnRepeatResultList
                    ' AverageResultList comes from the EventResult built from the repeats
                    ' above. When it is empty, the event gets neither expanded-uncertainty
                    ' updates nor a saved average.
                    avgList = eventResult.AverageResultList
                    ' avgList(0) is read below without its own check; this If makes sure it
                    ' exists.
                    If avgList.Count > 0 Then
                        ' Now support StdDevOfAvgSetPoint
                        For Each x As ValtaRa.CalnRepeatResult In eventResult.Repeats
                            ' The branch is chosen from the function, not per point, so every
                            ' point of the event takes the same path.
                            If selectedFunction.IsSwitch Then
                                ' Declared outside For Each so the loop converts each element to
                                ' this type.
                                Dim switchResultPoint As ValtaRa.ResultPointSwitch
                                ' Each element is converted to ResultPointSwitch as the loop
                                ' reads it. An element of another type throws here, and that
                                ' ends the event through the outer catch.
                                For Each switchResultPoint In x.ResultPoints
                                    ' This Try covers one point. A failure in the UPDATE or in
                                    ' CInt skips only that point, and the loop moves on.
                                    Try
                                        ' Each point starts at NaN. The value is replaced only
                                        ' when a matching average is found.
                                        Dim StdDevOfAvgSetPoint As New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                        ' In Visual Basic, a local declared without an initializer
                                        ' inside a loop keeps its value from the previous pass, so
                                        ' the explicit reset of dw that follows is what clears it.
                                        Dim dw As Integer
                                        ' The inner Try covers only the set-side calculation.
                                        Try
                                            ' dw is cleared before the phase match.
                                            dw = -1
                                            ' dw selects the average whose calibration phase
                                            ' matches this repeat. It is 0 if the first average
                                            ' matches, 1 only if a second average exists and
                                            ' matches, and -1 otherwise. Example: with averages
                                            ' [as-found, as-left], an as-left repeat gives dw =
                                            ' 1. With dw = -1 the standard deviation passed on
                                            ' is NaN.
                                            If x.CalnPhase = avgList(0).CalnPhase Then
                                                ' The first average matches this repeat's phase.
                                                dw = 0
                                            ElseIf avgList.Count > 1 AndAlso x.CalnPhase = avgList(1).CalnPhase Then
                                                ' The second average matches.
                                                dw = 1
                                            End If
                                            ' Or evaluates both comparisons. Since dw can only be
                                            ' -1, 0 or 1, the test is the same as dw >= 0.
                                            If dw = 0 Or dw = 1 Then
                                                ' Only the first point of the matching switch
                                                ' average supplies the set standard deviation.
                                                StdDevOfAvgSetPoint = CType(avgList.Item(dw).ResultPoints.FirstPoint, ValtaRa.ResultPointSwitch).SetStandardDeviation
                                            Else
                                                ' Set to NaN again, so with no matching phase the
                                                ' set-side calculation gets NaN, not a value left
                                                ' from an earlier point.
                                                StdDevOfAvgSetPoint = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                            End If
                                            ' The raw expanded uncertainty goes through Error
                                            ' for the function's display error type before it is
                                            ' stored.
                                            switchResultPoint.SetExpandedUncertainty = New ValtaRa.Value(switchResultPoint.Error(True, selectedFunction.ErrCalculation.DisplayErrorType, selectedFunction.ErrCalculation.SwitchExpandedUncertainty(True, switchResultPoint.SetPoint, Nothing, StdDevOfAvgSetPoint).RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                                        Catch
                                            ' Any failure stores NaN for the set side only. The
                                            ' reset side is calculated independently below.
                                            switchResultPoint.SetExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                        End Try
                                        ' The reset side has its own Try, so a set-side failure
                                        ' does not stop it.
                                        Try
                                            ' dw is cleared again. x and avgList have not changed,
                                            ' so the match gives the same dw as on the set side.
                                            dw = -1
                                            ' The phase test is repeated for the reset side.
                                            If x.CalnPhase = avgList(0).CalnPhase Then
                                                ' The first average matches.
                                                dw = 0
                                            ElseIf avgList.Count > 1 AndAlso x.CalnPhase = avgList(1).CalnPhase Then
                                                ' The second average matches.
                                                dw = 1
                                            End If
                                            ' The same range test as on the set side.
                                            If dw = 0 Or dw = 1 Then
                                                ' Here StdDevOfAvgSetPoint holds the reset standard
                                                ' deviation of the matching average, despite its
                                                ' name.
                                                StdDevOfAvgSetPoint = CType(avgList.Item(dw).ResultPoints.FirstPoint, ValtaRa.ResultPointSwitch).ResetStandardDeviation
                                            Else
                                                ' NaN again when no phase matches.
                                                StdDevOfAvgSetPoint = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                            End If
                                            ' Error gets False here and True on the set side.
                                            ' SwitchExpandedUncertainty gets True on both, with
                                            ' ResetPoint in place of SetPoint.
                                            switchResultPoint.ResetExpandedUncertainty = New ValtaRa.Value(switchResultPoint.Error(False, selectedFunction.ErrCalculation.DisplayErrorType, selectedFunction.ErrCalculation.SwitchExpandedUncertainty(True, switchResultPoint.ResetPoint, Nothing, StdDevOfAvgSetPoint).RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                                        Catch
                                            ' A failed reset calculation stores NaN for the reset
                                            ' side only.
                                            switchResultPoint.ResetExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                        End Try

                                        ' One UPDATE per switch point writes both columns
                                        ' every time. A side whose calculation failed is
                                        ' written as NULL.
                                        cmdUpdateSwitchExpandedUncertainty.Connection = connection
                                        ' The update command is bound to the current transaction
                                        ' before each use.
                                        cmdUpdateSwitchExpandedUncertainty.Transaction = transaction
                                        ' CInt turns Remark back into the CODE it came from, so a
                                        ' Remark of "42" gives 42.
                                        cmdUpdateSwitchExpandedUncertainty.Parameters("CODE").Value = CInt(switchResultPoint.Remark)

                                        ' IsIllegalValue decides between NULL and the raw
                                        ' number.
                                        If Not switchResultPoint.SetExpandedUncertainty.IsIllegalValue Then
                                            ' The stored number is the RawReading of the Value.
                                            cmdUpdateSwitchExpandedUncertainty.Parameters("SETEXPANDEDUNCERTAINTY").Value = switchResultPoint.SetExpandedUncertainty.RawReading
                                        Else
                                            ' An illegal set value is written as NULL.
                                            cmdUpdateSwitchExpandedUncertainty.Parameters("SETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                                        End If

                                        ' The reset side is tested on its own.
                                        If Not switchResultPoint.ResetExpandedUncertainty.IsIllegalValue Then
                                            ' A legal reset value is written as its RawReading.
                                            cmdUpdateSwitchExpandedUncertainty.Parameters("RESETEXPANDEDUNCERTAINTY").Value = switchResultPoint.ResetExpandedUncertainty.RawReading
                                        Else
                                            ' An illegal reset value is written as NULL.
                                            cmdUpdateSwitchExpandedUncertainty.Parameters("RESETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                                        End If

                                        ' The affected-row count is not read. A CODE that matches
                                        ' no row updates nothing and raises no error.
                                        cmdUpdateSwitchExpandedUncertainty.ExecuteNonQuery()
                                    Catch

                                    End Try
                                Next
                            Else
                                ' Declared outside the loop, so For Each converts each element to
                                ' ResultPointXmtr.
                                Dim regularResultPoint As ValtaRa.ResultPointXmtr
                                ' Each element is converted as it is read. An element of another
                                ' type throws before the per-point Try and ends the event through
                                ' the outer catch.
                                For Each regularResultPoint In x.ResultPoints
                                    ' This Try covers one regular point.
                                    Try
                                        ' Each point starts at NaN.
                                        Dim StdDevOfAvgSetPoint As New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                        ' As on the switch side, dw keeps its value between passes
                                        ' unless it is reset.
                                        Dim dw As Integer
                                        Try
                                            ' dw is cleared before the phase match.
                                            dw = -1
                                            ' avgList(0) exists here because of the Count > 0
                                            ' test.
                                            If x.CalnPhase = avgList(0).CalnPhase Then
                                                ' The first average matches.
                                                dw = 0
                                            ElseIf avgList.Count > 1 AndAlso x.CalnPhase = avgList(1).CalnPhase Then
                                                ' The second average matches.
                                                dw = 1
                                            End If
                                            ' Only a matching average supplies a standard
                                            ' deviation.
                                            If dw = 0 Or dw = 1 Then
                                                ' Note
                                                ' The following relies upon the repeats being stored in order. 
                                                ' Specifically that for both the nth (as found) and (n+x)th (as left)
                                                ' that the nth pt actually came before the (n+x)th. I dont believe 
                                                ' this is guaranteed to always be the case. For this reason I am changing 
                                                ' the following to an iterate through to find the closest input pt

                                                ' Iterate through to find the closest input pt
                                                Dim delta As Double
                                                ' This finds the average point whose input is
                                                ' nearest to this point's input. Example: a point
                                                ' input of 4.0 against average inputs 0, 5 and 10
                                                ' gives differences 4, -1 and -6, so the point at 5
                                                ' is chosen. The comparison is strict, so on a tie
                                                ' the earlier point wins. If the matching average
                                                ' has no points, resultPointXmtr stays Nothing, the
                                                ' line after the loop throws, and the catch stores
                                                ' NaN.
                                                Dim firstPass As Boolean = True
                                                ' The explicit Nothing in the declaration clears any
                                                ' match from an earlier point.
                                                Dim resultPointXmtr As ValtaRa.ResultPointXmtr = Nothing
                                                ' The loop variable is typed, so each average point
                                                ' is converted to ResultPointXmtr.
                                                For Each resultPointXmtr1 As ValtaRa.ResultPointXmtr In avgList.Item(dw).ResultPoints
                                                    ' The first average point is always taken as the
                                                    ' starting best match.
                                                    If firstPass Then
                                                        ' The first pass stores a signed difference. Later
                                                        ' comparisons use Math.Abs(delta), so the sign never
                                                        ' decides anything.
                                                        delta = regularResultPoint.InputVar.Value.RawReading - resultPointXmtr1.InputVar.Value.RawReading
                                                        resultPointXmtr = resultPointXmtr1
                                                        firstPass = False
                                                    Else
                                                        ' The comparison is strict: for a point input of 4
                                                        ' against average inputs 3 and 5, both differences
                                                        ' are 1, and the point at 3, seen first, is kept.
                                                        If Math.Abs(regularResultPoint.InputVar.Value.RawReading - resultPointXmtr1.InputVar.Value.RawReading) < Math.Abs(delta) Then
                                                            ' The new best difference is stored, signed as
                                                            ' before.
                                                            delta = regularResultPoint.InputVar.Value.RawReading - resultPointXmtr1.InputVar.Value.RawReading
                                                            ' The nearer average point becomes the match.
                                                            resultPointXmtr = resultPointXmtr1
                                                        End If
                                                    End If
                                                Next
                                                ' The absolute standard deviation of the nearest
                                                ' average point is what feeds the expanded
                                                ' uncertainty.
                                                StdDevOfAvgSetPoint = resultPointXmtr.AbsoluteStandardDeviation
                                            End If
                                            ' When dw is -1, the NaN assigned at the start of
                                            ' this point is passed in unchanged.
                                            regularResultPoint.ExpandedUncertainty = New ValtaRa.Value(regularResultPoint.Error(selectedFunction.ErrCalculation.DisplayErrorType, selectedFunction.ErrCalculation.ExpandedUncertainty(regularResultPoint.InputVar, regularResultPoint.OutputVar, Nothing, Nothing, StdDevOfAvgSetPoint).RawReading), ValtaRa.Value.UseAwayFromZeroRounding)
                                        Catch
                                            ' NaN marks this point, and the UPDATE below is
                                            ' skipped for it.
                                            regularResultPoint.ExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                                        End Try

                                        ' We know the regular average for both calibration phases.

                                        If Not regularResultPoint.ExpandedUncertainty.IsIllegalValue Then
                                            ' A regular point is written only when its value is
                                            ' legal, unlike a switch point. Otherwise the column
                                            ' keeps its current value, which is NULL since the
                                            ' column was just added.
                                            cmdUpdateRegularExpandedUncertainty.Connection = connection
                                            ' The transaction is set on the regular update command
                                            ' before each use.
                                            cmdUpdateRegularExpandedUncertainty.Transaction = transaction
                                            ' CInt needs the numeric CODE placed in Remark. A
                                            ' non-numeric Remark throws, and the point is
                                            ' skipped by the catch.
                                            cmdUpdateRegularExpandedUncertainty.Parameters("CODE").Value = CInt(regularResultPoint.Remark)
                                            ' The stored number is the RawReading of the legal
                                            ' expanded uncertainty.
                                            cmdUpdateRegularExpandedUncertainty.Parameters("EXPANDEDUNCERTAINTY").Value = regularResultPoint.ExpandedUncertainty.RawReading
                                            ' As for switch points, the affected-row count is not
                                            ' read.
                                            cmdUpdateRegularExpandedUncertainty.ExecuteNonQuery()
                                        End If
                                    Catch

                                    End Try
                                Next
                            End If
                        Next
                        ' The average is saved once per event, after all its points, in the
                        ' same transaction as the updates.
                        Me._saveAverageResult(calibratorList, eventResult, eventCode, connection, transaction)
                    End If

                Catch ex As Exception
                    ' After a failure the reader may still be open on the main connection. Closing
                    ' it lets the next event open new readers. Updates already run for the failed
                    ' event stay in the transaction.
                    If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
                End Try
            Next

            ' Progress is reported once, after the whole loop.
            _updateProgressBar(10)

            ' Only the second connection is closed. The main connection stays open with its
            ' pending transaction for the caller.
            conn.Close()
            ' Hands the open recalculation transaction back to the caller through the field.
            ' The caller still holds the committed one it passed in.
            Me._transaction = transaction
        Catch ex As Exception
            ' Throw on its own rethrows with the original stack trace.
            Throw
        End Try

    End Sub

#End Region

End Class
