' Upgrades an existing database's schema and reference data to version 1.22, all inside an OLE DB
' transaction that the caller supplies. A single private method first applies dialect-specific
' DDL, choosing Oracle or SQL Server syntax through Helpers.IsOracle. It then runs dialect-neutral
' updates and inserts through shared helpers of the partial class, such as
' ExecuteConversionSentence, StdRangeAdd, InsertModuleModel and Insert_CALMODMODEL. Order matters:
' columns are added before the updates that fill them, and indexes and statistics are dropped
' before the columns they cover are resized, then recreated afterwards. Calibrator and module rows
' are inserted before the link and range rows that name their codes. Any exception is rethrown,
' leaving commit or rollback to the caller.
Imports ValtaRa
Imports PrivoTia
Imports ValleRo
Imports ValleRo.SystemConst
Imports System.Text
Imports AldeNex


Partial Public Class DbhDBConversion
    Inherits DbhBase

#Region "Conversion to db version 1.22"
    ''' <summary>
    ''' Precondition: connection is open and transaction was begun on it, because every statement
    ''' here is bound to both, including the OleDbCommand built by hand for the formula check. The
    ''' method is not written to run twice: the ADD column statements, the EXTERNAL column drop and
    ''' the unguarded index drops fail against a database that already has this layout. Progress is
    ''' reported only after the last statement has succeeded.
    ''' </summary>
    Private Sub ConvertToVersion_1_22(ByVal connection As OleDb.OleDbConnection, ByVal transaction As OleDb.OleDbTransaction)
        ' One builder is reused for every statement. Each block resets it with Length = 0 before
        ' appending, so a block that skipped the reset would prepend the previous statement's text
        ' and send invalid SQL.
        Dim sqlSB As New StringBuilder
        Try
            '-----------------------------------------------------
            'TalbeDex version 2.04
            If ValleRo.Helpers.IsOracle Then
                ' Oracle renames the column in place, which keeps its data and type. The SQL
                ' Server branch reaches the same column name in three statements.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE MODULEMODEL RENAME COLUMN EXTERNAL TO EXTERNALMODULE")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            Else
                sqlSB.Length = 0
                ' On SQL Server the new column is added first, filled from the old one, and only
                ' then is the old one dropped. Swapping the last two steps would lose every value.
                sqlSB.Append("ALTER TABLE MODULEMODEL ADD EXTERNALMODULE tinyint")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' Copies the value of every row. EXTERNAL needs square brackets because it is a
                ' reserved keyword in T-SQL, while EXTERNALMODULE does not.
                sqlSB.Append("UPDATE MODULEMODEL SET EXTERNALMODULE = [EXTERNAL]")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' Dropping the old column last means that if the copy throws, both columns still
                ' exist when the exception reaches the caller's transaction.
                sqlSB.Append("ALTER TABLE MODULEMODEL DROP COLUMN [EXTERNAL]")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            End If

            '-----------------------------------------------------
            'TalbeDex version 2.04
            '   *ENTITY and ENTITYHISTORY
            '   *CALPROCEDURE and CALPROCEDUREHISTORY
            '   *SENSORTYPE 
            If ValleRo.Helpers.IsOracle Then
                ' Oracle accepts several ADD clauses in one ALTER TABLE without commas between
                ' them. The types pair with the SQL Server branch: NUMBER(10) with int, NUMBER(19)
                ' with bigint, NUMBER(3) with tinyint and FLOAT(53) with float. Keep the pairs
                ' matched when adding columns.
                sqlSB.Length = 0
                With sqlSB
                    .Append("ALTER TABLE ENTITY ADD MEASUREMENTCHANNEL NUMBER(10) ")
                    .Append("ADD DIGITALINSTRUMENTDATA NUMBER(19)")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                With sqlSB
                    ' The history table gets the identical column pair, so ENTITY and
                    ' ENTITYHISTORY keep the same new columns in both dialects.
                    .Append("ALTER TABLE ENTITYHISTORY ADD MEASUREMENTCHANNEL NUMBER(10) ")
                    .Append("ADD DIGITALINSTRUMENTDATA NUMBER(19)")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                With sqlSB
                    ' Adds one flag column and five more SCALEREJECTIFERROR and SCALEERRORRANGE
                    ' columns numbered 6 to 10, all in one statement. If any one clause fails, the
                    ' whole ALTER fails and nothing from it is added.
                    .Append("ALTER TABLE CALPROCEDURE ADD REQUIRESTABLEOUTPUT NUMBER(3) ")
                    .Append("ADD SCALEREJECTIFERROR6 FLOAT(53) ADD SCALEREJECTIFERROR7 FLOAT(53) ADD SCALEREJECTIFERROR8 FLOAT(53) ")
                    .Append("ADD SCALEREJECTIFERROR9 FLOAT(53) ADD SCALEREJECTIFERROR10 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE6 FLOAT(53) ADD SCALEERRORRANGE7 FLOAT(53) ADD SCALEERRORRANGE8 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE9 FLOAT(53) ADD SCALEERRORRANGE10 FLOAT(53)")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                With sqlSB
                    ' Exactly mirrors the CALPROCEDURE statement. A column added to one of the
                    ' pair should also be added to the other, in both dialect branches.
                    .Append("ALTER TABLE CALPROCEDUREHISTORY ADD REQUIRESTABLEOUTPUT NUMBER(3) ")
                    .Append("ADD SCALEREJECTIFERROR6 FLOAT(53) ADD SCALEREJECTIFERROR7 FLOAT(53) ADD SCALEREJECTIFERROR8 FLOAT(53) ")
                    .Append("ADD SCALEREJECTIFERROR9 FLOAT(53) ADD SCALEREJECTIFERROR10 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE6 FLOAT(53) ADD SCALEERRORRANGE7 FLOAT(53) ADD SCALEERRORRANGE8 FLOAT(53) ")
                    .Append("ADD SCALEERRORRANGE9 FLOAT(53) ADD SCALEERRORRANGE10 FLOAT(53)")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' Of these new columns, only SYSTEMCODE and ISNEWEST are filled for existing rows,
                ' by the shared UPDATE after the branch. R0, A, B, C and both limits stay NULL for
                ' existing sensor types, because nothing in this method sets them.
                sqlSB.Append("ALTER TABLE SENSORTYPE ADD R0 float(53) ADD A float(53) ADD B float(53) ADD C float(53) ADD LOWLIMIT float(53) ADD HIGHLIMIT float(53) ADD ISNEWEST NUMBER(3) ADD SYSTEMCODE NUMBER(10)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *PERSONGROUP
                sqlSB.Length = 0
                ' New flag column. This method never assigns it, so existing groups keep NULL.
                sqlSB.Append("ALTER TABLE PERSONGROUP ADD ISSITEGROUP NUMBER(3)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *DEVICE
                Me.ExecuteConversionSentence("DROP INDEX IX_DEVICEID", connection, transaction)
                ' The IX_DEVICEID drop just above has no Try, so the index must exist: a database
                ' without it makes the whole conversion throw. DEVID is widened to 65 characters
                ' only after that drop, and the index is rebuilt right after.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE DEVICE MODIFY DEVID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                ' Unlike the drop, the rebuild is guarded, so any error is swallowed. The index is
                ' UNIQUE on DEVID, so if existing DEVID values repeat, this statement fails
                ' quietly and DEVICE is left without the index.
                Try
                    Me.ExecuteConversionSentence("CREATE UNIQUE INDEX IX_DEVICEID ON DEVICE(DEVID) COMPUTE STATISTICS", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try

                'TalbeDex version 2.04
                '   *DEVICEHISTORY
                sqlSB.Length = 0
                ' The history column gets the same 65-character width as DEVICE.DEVID. No index on
                ' it is touched here.
                sqlSB.Append("ALTER TABLE DEVICEHISTORY MODIFY DEVID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *POSITION
                Me.ExecuteConversionSentence("DROP INDEX IX_POSITIONID", connection, transaction)
                ' Oracle needs double quotes around these names because unquoted identifiers must
                ' start with a letter. Quoting also makes the name case-sensitive, so the spelling
                ' must match the stored name exactly. The drop is guarded, so a database that
                ' never had the index carries on.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP INDEX ""_dta_index_POSITION_12""", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Guarded drop of the second quoted index. Both quoted indexes are removed before
                ' POSID is modified and recreated after it, in the same order used for
                ' IX_POSITIONID.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP INDEX ""_dta_index_POSITION_13""", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Widened to 65 characters while none of the three POSITION indexes exist.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE POSITION MODIFY POSID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                ' On Oracle, IX_POSITIONID comes back as a non-unique index on (POSID, POSCODE).
                ' The SQL Server branch rebuilds it as a unique index on POSID alone, so a change
                ' to one should be weighed against the other.
                Try
                    Me.ExecuteConversionSentence("CREATE INDEX IX_POSITIONID ON POSITION ( POSID, POSCODE) COMPUTE STATISTICS", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Uses the same quoted spelling as the drop above, so both statements refer to one
                ' object. COMPUTE STATISTICS makes Oracle gather index statistics as part of the
                ' creation.
                Try
                    'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                    Me.ExecuteConversionSentence("CREATE INDEX ""_dta_index_POSITION_12"" ON POSITION (  PLANTCODE,  POSID ) COMPUTE STATISTICS", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Second quoted index, with its columns in the order POSCODE then POSID. Any
                ' failure is ignored, as for the first.
                Try
                    'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                    Me.ExecuteConversionSentence("CREATE INDEX ""_dta_index_POSITION_13"" ON POSITION (  POSCODE,  POSID ) COMPUTE STATISTICS", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try

                'TalbeDex version 2.04
                '   *POSITIONHISTORY
                sqlSB.Length = 0
                ' The history table gets the same 65-character POSID, so values accepted by
                ' POSITION also fit its history rows.
                sqlSB.Append("ALTER TABLE POSITIONHISTORY MODIFY POSID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *DOWNLOAD
                sqlSB.Length = 0
                ' DOWNLOAD holds both identifiers, so it is widened for POSID and DEVID in two
                ' separate statements.
                sqlSB.Append("ALTER TABLE DOWNLOAD MODIFY POSID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' After this step, every table that stores DEVID in this branch has the same
                ' 65-character width.
                sqlSB.Append("ALTER TABLE DOWNLOAD MODIFY DEVID VARCHAR2(65 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.05
                '   *OBJECTTAG
                sqlSB.Length = 0
                ' VARCHAR2(30 CHAR) measures length in characters, not bytes, so 30 multi-byte
                ' characters still fit. The SQL Server branch gets the same with NVARCHAR(30).
                sqlSB.Append("ALTER TABLE OBJECTTAG MODIFY PREFIX VARCHAR2(30 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' Same change for SUFFIX. The two columns are altered separately, so a failure on
                ' the second leaves PREFIX already changed inside the transaction.
                sqlSB.Append("ALTER TABLE OBJECTTAG MODIFY SUFFIX VARCHAR2(30 CHAR)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

            Else
                sqlSB.Length = 0
                ' T-SQL lists several new columns after a single ADD, separated by commas, where
                ' Oracle repeats ADD for each column.
                sqlSB.Append("ALTER TABLE ENTITY ADD MEASUREMENTCHANNEL int, DIGITALINSTRUMENTDATA bigint")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE ENTITYHISTORY ADD MEASUREMENTCHANNEL int, DIGITALINSTRUMENTDATA bigint")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                With sqlSB
                    ' Same columns as the Oracle CALPROCEDURE change, with tinyint for the flag
                    ' and plain float, which T-SQL treats as double precision, for the ten limit
                    ' columns.
                    .Append("ALTER TABLE CALPROCEDURE ADD REQUIRESTABLEOUTPUT tinyint, ")
                    .Append("SCALEREJECTIFERROR6 float, SCALEREJECTIFERROR7 float, SCALEREJECTIFERROR8 float, ")
                    .Append("SCALEREJECTIFERROR9 float, SCALEREJECTIFERROR10 float, ")
                    .Append("SCALEERRORRANGE6 float, SCALEERRORRANGE7 float, SCALEERRORRANGE8 float, ")
                    .Append("SCALEERRORRANGE9 float, SCALEERRORRANGE10 float")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                With sqlSB
                    ' Mirrors the CALPROCEDURE statement so that both tables gain identical
                    ' columns.
                    .Append("ALTER TABLE CALPROCEDUREHISTORY ADD REQUIRESTABLEOUTPUT tinyint, ")
                    .Append("SCALEREJECTIFERROR6 float, SCALEREJECTIFERROR7 float, SCALEREJECTIFERROR8 float, ")
                    .Append("SCALEREJECTIFERROR9 float, SCALEREJECTIFERROR10 float, ")
                    .Append("SCALEERRORRANGE6 float, SCALEERRORRANGE7 float, SCALEERRORRANGE8 float, ")
                    .Append("SCALEERRORRANGE9 float, SCALEERRORRANGE10 float")
                End With
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' SQL Server counterpart of the Oracle SENSORTYPE change. ISNEWEST and SYSTEMCODE
                ' get filled after the branch.
                sqlSB.Append("ALTER TABLE SENSORTYPE ADD R0 float, A float, B float, C float, LOWLIMIT float, HIGHLIMIT float, ISNEWEST tinyint, SYSTEMCODE int")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *PERSONGROUP
                sqlSB.Length = 0
                ' Flag column for groups, never assigned by this method.
                sqlSB.Append("ALTER TABLE PERSONGROUP ADD ISSITEGROUP tinyint")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *DEVICE
                Me.ExecuteConversionSentence("DROP INDEX DEVICE.IX_DEVICEID", connection, transaction)
                ' SQL Server refuses ALTER COLUMN while an index or statistics object covers the
                ' column. That is why the unguarded index drop just above, and this guarded
                ' statistics drop, both come before the DEVID change. On SQL Server, DROP INDEX
                ' and DROP STATISTICS use the table.name form.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP STATISTICS DEVICE._dta_stat_1605580758_2_1_9_4_3", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' NVARCHAR(65) matches the 65 characters given to the Oracle VARCHAR2 column.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE DEVICE ALTER COLUMN DEVID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                ' Rebuilt as UNIQUE on DEVID. Any failure is swallowed, including one caused by
                ' duplicate values.
                Try
                    Me.ExecuteConversionSentence("CREATE UNIQUE INDEX IX_DEVICEID ON DEVICE(DEVID)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Recreates the statistics object with the same name it was dropped under, now
                ' over DEVID and four more columns. A failure is ignored, as for the drop.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1605580758_2_1_9_4_3 ON DEVICE(DEVID, DEVCODE, SERNO, STATUS, ISACTIVE)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try

                'TalbeDex version 2.04
                '   *DEVICEHISTORY
                sqlSB.Length = 0
                ' DEVICEHISTORY has no index or statistics on DEVID to clear here, so the column
                ' is altered directly.
                sqlSB.Append("ALTER TABLE DEVICEHISTORY ALTER COLUMN DEVID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.04
                '   *POSITION
                Me.ExecuteConversionSentence("DROP INDEX POSITION.IX_POSITIONID", connection, transaction)
                ' The index dropped just above is unguarded and must exist. These two indexes and
                ' the three statistics objects below all include POSID, so each is removed before
                ' the ALTER COLUMN. Each drop is guarded because a database may not have them.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP INDEX POSITION._dta_index_POSITION_12_1861581670__K16_K2_1_3_4_8", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Second POSID index. Its key starts with POSCODE, while the first index's key
                ' starts with PLANTCODE.
                Try
                    'This index could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP INDEX POSITION._dta_index_POSITION_12_1861581670__K1_K2_3_4_8", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' The statistics drops are guarded the same way. Their names are reused unchanged
                ' when they are recreated after the column change.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP STATISTICS POSITION._dta_stat_1861581670_2_1", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Statistics over POSID and PLANTCODE, removed for the same reason.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP STATISTICS POSITION._dta_stat_1861581670_2_16", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Three-column statistics, the last object that blocks the POSID change.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("DROP STATISTICS POSITION._dta_stat_1861581670_1_16_2", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' POSID is widened only after all five dependent objects and IX_POSITIONID are
                ' gone.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE POSITION ALTER COLUMN POSID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                ' Rebuilt as UNIQUE on POSID alone. The empty Catch behaves like the commented
                ' ones: any failure, duplicate values included, is ignored.
                Try
                    Me.ExecuteConversionSentence("CREATE UNIQUE INDEX IX_POSITIONID ON POSITION(POSID)", connection, transaction)
                Catch ex As Exception
                End Try
                ' The first attempt builds the covering index with INCLUDE columns and explicit
                ' WITH options on the PRIMARY filegroup. If the server rejects it for any reason,
                ' the nested attempt below creates an index with the same name and key columns but
                ' without INCLUDE or options.
                Try
                    'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                    Me.ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K16_K2_1_3_4_8 ON POSITION " & _
                        " (  PLANTCODE ASC,  POSID ASC ) INCLUDE ( POSCODE, ISACTIVE, STATUS, NAME) WITH (SORT_IN_TEMPDB = OFF, " & _
                        "DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]", connection, transaction)
                Catch ex As Exception
                    ' Fallback with only (PLANTCODE, POSID). If this also fails, the error is
                    ' discarded, so POSITION can end up without this index while the conversion
                    ' goes on.
                    Try
                        'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                        Me.ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K16_K2_1_3_4_8 ON POSITION " & _
                            " (  PLANTCODE ASC,  POSID ASC ) ON [PRIMARY]", connection, transaction)
                    Catch ex2 As Exception
                    End Try
                End Try
                ' Same two-step pattern for the (POSCODE, POSID) index, which includes ISACTIVE,
                ' STATUS and NAME but not POSCODE, because POSCODE is already a key column.
                Try
                    'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                    Me.ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K1_K2_3_4_8 ON POSITION " & _
                    " (  POSCODE ASC,  POSID ASC ) INCLUDE ( ISACTIVE, STATUS, NAME) WITH (SORT_IN_TEMPDB = OFF, " & _
                    "DROP_EXISTING = OFF, IGNORE_DUP_KEY = OFF, ONLINE = OFF) ON [PRIMARY]", connection, transaction)
                Catch ex As Exception
                    ' Key-only fallback. Its error, too, is swallowed without trace.
                    Try
                        'A previous version of talbedex could not create this index and it tried this new index name. So that it was actually assigned as default name
                        Me.ExecuteConversionSentence("CREATE NONCLUSTERED INDEX _dta_index_POSITION_12_1861581670__K1_K2_3_4_8 ON POSITION " & _
                            " (  POSCODE ASC,  POSID ASC ) ON [PRIMARY]", connection, transaction)
                    Catch ex2 As Exception
                    End Try
                End Try
                ' The names match the DROP STATISTICS calls above, so the dropped objects come
                ' back once POSID has its new width.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_2_1 ON POSITION(POSID, POSCODE)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Statistics on (POSID, PLANTCODE). A failure leaves POSITION without them,
                ' silently.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_2_16 ON POSITION(POSID, PLANTCODE)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Last of the three recreated statistics objects, over all three columns.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1861581670_1_16_2 ON POSITION(POSCODE, PLANTCODE, POSID)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try

                'TalbeDex version 2.04
                '   *POSITIONHISTORY
                Try
                    ' POSITIONHISTORY has no index handling here, only this statistics object on
                    ' POSID, which also has to go before the column change and is recreated after
                    ' it.
                    Me.ExecuteConversionSentence("DROP STATISTICS POSITIONHISTORY._dta_stat_1765581328_2_1", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try
                ' Widening POSITIONHISTORY.POSID to 65 characters keeps it equal to
                ' POSITION.POSID.
                sqlSB.Length = 0
                sqlSB.Append("ALTER TABLE POSITIONHISTORY ALTER COLUMN POSID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                ' Same name and columns as the dropped statistics object, over POSID and
                ' EVENTCODE.
                Try
                    'This statistic could not be created by a previous version of talbedex
                    Me.ExecuteConversionSentence("CREATE STATISTICS _dta_stat_1765581328_2_1 ON POSITIONHISTORY(POSID, EVENTCODE)", connection, transaction)
                Catch ex As Exception
                    'Ignore if already exists
                End Try

                'TalbeDex version 2.04
                '   *DOWNLOAD
                sqlSB.Length = 0
                ' DOWNLOAD has no dependent objects cleared in this branch, so both identifier
                ' columns are altered directly.
                sqlSB.Append("ALTER TABLE DOWNLOAD ALTER COLUMN POSID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' DEVID now matches the 65-character width of DEVICE and DEVICEHISTORY.
                sqlSB.Append("ALTER TABLE DOWNLOAD ALTER COLUMN DEVID NVARCHAR(65)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

                'TalbeDex version 2.05
                '   *OBJECTTAG
                sqlSB.Length = 0
                ' NVARCHAR(30) is the SQL Server counterpart of the Oracle VARCHAR2(30 CHAR).
                sqlSB.Append("ALTER TABLE OBJECTTAG ALTER COLUMN PREFIX NVARCHAR(30)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
                sqlSB.Length = 0
                ' Same change for SUFFIX. This is the last dialect-specific statement; everything
                ' below runs for both databases.
                sqlSB.Append("ALTER TABLE OBJECTTAG ALTER COLUMN SUFFIX NVARCHAR(30)")
                Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            End If


            '-----------------------------------------------------
            'TalbeDex version 2.04
            '   Update ISNEWEST in existing sensor types and addition of new sensor types and sensor families.
            sqlSB.Length = 0
            ' Runs after the branch, once SYSTEMCODE and ISNEWEST exist in both dialects. With no
            ' WHERE clause, every existing sensor type gets SYSTEMCODE equal to its own CODE and
            ' ISNEWEST 1; for example, a row with CODE 12 ends with SYSTEMCODE 12.
            sqlSB.Append("UPDATE SENSORTYPE SET SYSTEMCODE = CODE, ISNEWEST = 1")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

            Dim dr As IDataReader = Nothing
            Dim auxList As New ArrayList

            '1 - Tidyup of Formulas: An extra check for timer formulas to be removed, fixes a problem with System Informer TimerMainLoop
            sqlSB.Length = 0
            ' (-203).ToString yields the literal -203, so the query looks for any calibration
            ' procedure whose ERRORTYPECODE is -203. Only whether a first row exists matters; the
            ' CODE values are never read.
            sqlSB.Append("SELECT CODE FROM CALPROCEDURE WHERE ERRORTYPECODE = " & (-203).ToString)
            ' Built by hand instead of through ExecuteConversionSentence because a reader is
            ' needed. The transaction must be passed, because an OLE DB command on a connection
            ' with a pending local transaction must be enlisted in it, or it throws.
            Dim cmd As New OleDb.OleDbCommand(sqlSB.ToString, connection, transaction)
            ' SingleResult tells the provider that only one result set is expected.
            dr = cmd.ExecuteReader(CommandBehavior.SingleResult)
            ' When no procedure uses error type -203, the formula with CODE -203 is flagged
            ' REMOVED = 1. When at least one procedure still uses it, the formula is left
            ' untouched.
            If Not dr.Read Then
                'We have built table SystemDefault as the standard script updates only public db without systemdefault
                Me.ExecuteConversionSentence("UPDATE FORMULA SET REMOVED = 1 WHERE CODE = " & (-203).ToString, connection, transaction)
            End If
            ' The reader and command are released explicitly, because no Using block is used. The
            ' IsClosed test keeps the close from repeating on a reader that is already closed.
            If Not dr.IsClosed Then dr.Close()
            cmd.Dispose()

            '2 - Updates of MeasUnit
            sqlSB.Length = 0
            ' Units whose REFERUNITCODE is 0 are made to point at themselves: a unit with CODE 7
            ' and REFERUNITCODE 0 ends with REFERUNITCODE 7. Rows with a nonzero value, and rows
            ' where the column is NULL, are not matched and stay as they are.
            sqlSB.Append("UPDATE MEASUNIT SET REFERUNITCODE = CODE WHERE REFERUNITCODE = 0")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            sqlSB.Length = 0
            ' Same rule for SYSTEMCODE. Only the value 0 is replaced by the unit's own CODE; NULL
            ' stays NULL.
            sqlSB.Append("UPDATE MEASUNIT SET SYSTEMCODE = CODE WHERE SYSTEMCODE = 0")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

            '3 - Sensor Families
            'We add also Callendar-Van Dusen to the list that was already considered: PTG, PR, TER, CH, Digital Sensors
            'We label as subfamilies the parenthesis
            Dim newSFamilyValue As String = Me.uiText.GetUniversalText("DBconv_CallendarVanDusen", "Callendar - Van Dusen")
            ' The name is bound to the ? marker through the VALUEPARAM parameter instead of being
            ' concatenated, so an apostrophe in a translation cannot break the statement. CODE -4
            ' and REMOVED 0 are fixed literals.
            Me.ExecuteConversionSentenceWithParameter("INSERT INTO SENSORFAMILY(CODE, VALUE, REMOVED) " & _
                " VALUES(-4, ?, 0)", "VALUEPARAM", newSFamilyValue, connection, transaction)

            '4 - Update of Limits for the CALMODEL for weighing instruments
            UpdateMPELimitsForWeighingInstruments(connection, transaction)

            '5 - CalibratorModel
            'Version 1.01 - Adding calibrators
            '1.1 Adding to calmodel generic points.
            Insert_CALMODMODEL("-90,-170", connection, transaction)
            ' Each string is a "calibrator code, module code" pair. This run links calibrator -90
            ' to module codes -170 through -183, fourteen pairs counting the one just above. It
            ' does not depend on the inserts below, because none of those codes is inserted by
            ' this method.
            Insert_CALMODMODEL("-90,-171", connection, transaction)
            Insert_CALMODMODEL("-90,-172", connection, transaction)
            Insert_CALMODMODEL("-90,-173", connection, transaction)
            Insert_CALMODMODEL("-90,-174", connection, transaction)
            Insert_CALMODMODEL("-90,-175", connection, transaction)
            Insert_CALMODMODEL("-90,-176", connection, transaction)
            Insert_CALMODMODEL("-90,-177", connection, transaction)
            Insert_CALMODMODEL("-90,-178", connection, transaction)
            Insert_CALMODMODEL("-90,-179", connection, transaction)
            Insert_CALMODMODEL("-90,-180", connection, transaction)
            Insert_CALMODMODEL("-90,-181", connection, transaction)
            Insert_CALMODMODEL("-90,-182", connection, transaction)
            Insert_CALMODMODEL("-90,-183", connection, transaction)

            ' The CALMODEL inserts that follow sit between a call with False and a call with True
            ' for the same table, so new calibrator rows belong between the two. If an insert
            ' throws, the True call is never reached.
            SystemCodeGenerationSetting("CALMODEL", False, connection, transaction)

            '1.2 Adding the 7 new calibrators to the list
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_MC2-PE_Calibrator", "Pressure/Electrical Calibrator"), "-95,-1,'MC2-PE',?,1,0,0)", connection, transaction)
            ' The second argument holds the row's values after the opening parenthesis and ends
            ' with the closing one; the ? takes the localized name passed first. Codes -95 to -98,
            ' -1100 and -1200 are the calibrator codes that the CALMODMODEL and STDRANGE rows
            ' below refer to.
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_MC2-TE_Calibrator", "Temperature/Electrical Calibrator"), "-96,-1,'MC2-TE',?,1,0,0)", connection, transaction)
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_MC2-MF_Calibrator", "Multifunction Calibrator"), "-97,-1,'MC2-MF',?,1,0,0)", connection, transaction)
            ' Code -98 reuses the text key and default of -97, so both rows get the same localized
            ' name and differ only in code and quoted model string.
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_MC2-MF_Calibrator", "Multifunction Calibrator"), "-98,-1,'MC2-IS',?,1,0,0)", connection, transaction)
            ' -1100 and -1200 also share one text key. Their modules are -11001 to -11003 and
            ' -12001 to -12004, and each module is linked only to its own calibrator.
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_POC_Calibrator", "Automatic Pressure Controller"), "-1100,-1,'POC4',?,1,0,0)", connection, transaction)
            InsertCalibratorModel(Me.uiText.GetUniversalText("DBconv_POC_Calibrator", "Automatic Pressure Controller"), "-1200,-1,'POC6',?,1,0,0)", connection, transaction)
            ' Restores the CALMODEL setting after the six calibrator inserts. The MODULEMODEL
            ' block below repeats the same False/True pattern.
            SystemCodeGenerationSetting("CALMODEL", True, connection, transaction)

            '6 - Module models
            'Modules of Calibrators
            SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)
            'Version 1.01 - Adding modules

            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-EL-MEASURE", "MC2 Electrical Module"), "-950,'EL-MEASURE',?,'EL-MEASURE',256,0,1,0)", connection, transaction)
            ' Module values follow one pattern: code, quoted model string, ? for the localized
            ' name, the same quoted string again, then 256,0,1,0. Module -951 is later linked only
            ' to calibrators -96 and -97.
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-T-GENERATE", "MC2 Temperature Module"), "-951,'T/GENERATE',?,'T/GENERATE',256,0,1,0)", connection, transaction)
            ' -952 to -955 share one text key and default name, so after localization they differ
            ' only by code and model string. -956 uses a separate key.
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM", "MC2 Pressure Module"), "-952,'IPM200mC',?,'IPM200mC',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM", "MC2 Pressure Module"), "-953,'IPM2C',?,'IPM2C',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM", "MC2 Pressure Module"), "-954,'IPM20C',?,'IPM20C',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM", "MC2 Pressure Module"), "-955,'IPM160',?,'IPM160',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM-B", "MC2 B Pressure Module"), "-956,'IPMB',?,'IPMB',256,0,1,0)", connection, transaction)
            ' -980 and -981 repeat the model strings of -950 and -951 but are separate codes,
            ' linked only to calibrator -98 further down.
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-EL-MEASURE-IS", "MC2-IS Electrical Module"), "-980,'EL-MEASURE',?,'EL-MEASURE',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-T-GENERATE-IS", "MC2-IS Temperature Module"), "-981,'T/GENERATE',?,'T/GENERATE',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_MC2-IPM-B-IS", "MC2 B-IS Pressure Module"), "-982,'IPMB-IS',?,'IPMB-IS',256,0,1,0)", connection, transaction)
            ' -11001 and -12002 carry the same model string. They stay distinct because the code
            ' is the first value and each is linked to a different calibrator.
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC4-P", "POC4 Pressure Module"), "-11001,'6bar/87psi',?,'6bar/87psi',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC4-P", "POC4 Pressure Module"), "-11002,'20bar/290psi',?,'20bar/290psi',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC4-P", "POC4 Pressure Module"), "-11003,'60bar/870psi',?,'60bar/870psi',256,0,1,0)", connection, transaction)
            ' Four modules for -1200, against three for -1100. The first -1200 module has no model
            ' string counterpart under -1100.
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC6-P", "POC6 Pressure Module"), "-12001,'1bar/14.5psi',?,'1bar/14.5psi',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC6-P", "POC6 Pressure Module"), "-12002,'6bar/87psi',?,'6bar/87psi',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC6-P", "POC6 Pressure Module"), "-12003,'20bar/290psi',?,'20bar/290psi',256,0,1,0)", connection, transaction)
            InsertModuleModel(Me.uiText.GetUniversalText("DBconv_POC6-P", "POC6 Pressure Module"), "-12004,'70bar/1015psi',?,'70bar/1015psi',256,0,1,0)", connection, transaction)

            'System Informer P27with No Value Digits Override
            InsertModuleModel("700P27 " & Me.uiText.GetUniversalText("DBconv_PressureModule", "Pressure Module"), "-2029,'700P27',?,'700P27',256,1,-2,0)", connection, transaction)

            ' Closes the MODULEMODEL bracket after eighteen module inserts. That includes -2029,
            ' whose name joins a fixed prefix to localized text and whose trailing values are
            ' 256,1,-2,0 instead of 256,0,1,0.
            SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

            '7 - CALMODMODEL
            '1. Adding new modules to the CALMODEL for MC2 calibrator
            Insert_CALMODMODEL("-95,-950", connection, transaction)
            ' Links for calibrator -95: -950 and -952 through -956. -951 is absent here, unlike
            ' under -96 and -97.
            Insert_CALMODMODEL("-95,-952", connection, transaction)
            Insert_CALMODMODEL("-95,-953", connection, transaction)
            Insert_CALMODMODEL("-95,-954", connection, transaction)
            Insert_CALMODMODEL("-95,-955", connection, transaction)
            Insert_CALMODMODEL("-95,-956", connection, transaction)

            'Pressure Pump
            Insert_CALMODMODEL("-95,-920", connection, transaction)
            ' -920 to -923 are not inserted by this method; they are linked as module codes that
            ' already exist.
            Insert_CALMODMODEL("-95,-921", connection, transaction)
            Insert_CALMODMODEL("-95,-922", connection, transaction)
            Insert_CALMODMODEL("-95,-923", connection, transaction)

            ' -940 to -943 appear under every calibrator from -95 to -98; the -920 run is missing
            ' under -98.
            Insert_CALMODMODEL("-95,-940", connection, transaction)
            Insert_CALMODMODEL("-95,-941", connection, transaction)
            Insert_CALMODMODEL("-95,-942", connection, transaction)
            Insert_CALMODMODEL("-95,-943", connection, transaction)

            ' This run and the two after it add 28 pairs for -95: ten from -150 to -159, four from
            ' -160 to -163 and fourteen from -170 to -183. The same three runs repeat for -96 and
            ' -97.
            Insert_CALMODMODEL("-95,-150", connection, transaction)
            Insert_CALMODMODEL("-95,-151", connection, transaction)
            Insert_CALMODMODEL("-95,-152", connection, transaction)
            Insert_CALMODMODEL("-95,-153", connection, transaction)
            Insert_CALMODMODEL("-95,-154", connection, transaction)
            Insert_CALMODMODEL("-95,-155", connection, transaction)
            Insert_CALMODMODEL("-95,-156", connection, transaction)
            Insert_CALMODMODEL("-95,-157", connection, transaction)
            Insert_CALMODMODEL("-95,-158", connection, transaction)
            Insert_CALMODMODEL("-95,-159", connection, transaction)

            Insert_CALMODMODEL("-95,-160", connection, transaction)
            Insert_CALMODMODEL("-95,-161", connection, transaction)
            Insert_CALMODMODEL("-95,-162", connection, transaction)
            Insert_CALMODMODEL("-95,-163", connection, transaction)

            ' -170 to -183 are the same codes already linked to -90 at the start of this section.
            Insert_CALMODMODEL("-95,-170", connection, transaction)
            Insert_CALMODMODEL("-95,-171", connection, transaction)
            Insert_CALMODMODEL("-95,-172", connection, transaction)
            Insert_CALMODMODEL("-95,-173", connection, transaction)
            Insert_CALMODMODEL("-95,-174", connection, transaction)
            Insert_CALMODMODEL("-95,-175", connection, transaction)
            Insert_CALMODMODEL("-95,-176", connection, transaction)
            Insert_CALMODMODEL("-95,-177", connection, transaction)
            Insert_CALMODMODEL("-95,-178", connection, transaction)
            Insert_CALMODMODEL("-95,-179", connection, transaction)
            Insert_CALMODMODEL("-95,-180", connection, transaction)
            Insert_CALMODMODEL("-95,-181", connection, transaction)
            Insert_CALMODMODEL("-95,-182", connection, transaction)
            Insert_CALMODMODEL("-95,-183", connection, transaction)

            '2. Adding new modules to the CALMODEL for MC2-TE calibrator
            Insert_CALMODMODEL("-96,-950", connection, transaction)
            ' -96 gets only -950 and -951 of the new modules, then the same shared pump and range
            ' runs as -95.
            Insert_CALMODMODEL("-96,-951", connection, transaction)

            'Pressure Pump
            Insert_CALMODMODEL("-96,-920", connection, transaction)
            Insert_CALMODMODEL("-96,-921", connection, transaction)
            Insert_CALMODMODEL("-96,-922", connection, transaction)
            Insert_CALMODMODEL("-96,-923", connection, transaction)

            Insert_CALMODMODEL("-96,-940", connection, transaction)
            Insert_CALMODMODEL("-96,-941", connection, transaction)
            Insert_CALMODMODEL("-96,-942", connection, transaction)
            Insert_CALMODMODEL("-96,-943", connection, transaction)

            ' Same -150 to -159 run as under -95. A module added to these shared runs has to be
            ' added under each calibrator separately.
            Insert_CALMODMODEL("-96,-150", connection, transaction)
            Insert_CALMODMODEL("-96,-151", connection, transaction)
            Insert_CALMODMODEL("-96,-152", connection, transaction)
            Insert_CALMODMODEL("-96,-153", connection, transaction)
            Insert_CALMODMODEL("-96,-154", connection, transaction)
            Insert_CALMODMODEL("-96,-155", connection, transaction)
            Insert_CALMODMODEL("-96,-156", connection, transaction)
            Insert_CALMODMODEL("-96,-157", connection, transaction)
            Insert_CALMODMODEL("-96,-158", connection, transaction)
            Insert_CALMODMODEL("-96,-159", connection, transaction)

            Insert_CALMODMODEL("-96,-160", connection, transaction)
            Insert_CALMODMODEL("-96,-161", connection, transaction)
            Insert_CALMODMODEL("-96,-162", connection, transaction)
            Insert_CALMODMODEL("-96,-163", connection, transaction)

            Insert_CALMODMODEL("-96,-170", connection, transaction)
            Insert_CALMODMODEL("-96,-171", connection, transaction)
            Insert_CALMODMODEL("-96,-172", connection, transaction)
            Insert_CALMODMODEL("-96,-173", connection, transaction)
            Insert_CALMODMODEL("-96,-174", connection, transaction)
            Insert_CALMODMODEL("-96,-175", connection, transaction)
            Insert_CALMODMODEL("-96,-176", connection, transaction)
            Insert_CALMODMODEL("-96,-177", connection, transaction)
            Insert_CALMODMODEL("-96,-178", connection, transaction)
            Insert_CALMODMODEL("-96,-179", connection, transaction)
            Insert_CALMODMODEL("-96,-180", connection, transaction)
            Insert_CALMODMODEL("-96,-181", connection, transaction)
            Insert_CALMODMODEL("-96,-182", connection, transaction)
            Insert_CALMODMODEL("-96,-183", connection, transaction)

            '3. Adding new modules to the CALMODEL for MC2-MF calibrator
            Insert_CALMODMODEL("-97,-950", connection, transaction)
            ' -97 is the only calibrator linked to all seven modules -950 to -956. That matches
            ' the STDRANGE rows for those modules, which carry -97 as their second value.
            Insert_CALMODMODEL("-97,-951", connection, transaction)
            Insert_CALMODMODEL("-97,-952", connection, transaction)
            Insert_CALMODMODEL("-97,-953", connection, transaction)
            Insert_CALMODMODEL("-97,-954", connection, transaction)
            Insert_CALMODMODEL("-97,-955", connection, transaction)
            Insert_CALMODMODEL("-97,-956", connection, transaction)

            'Pressure Pump
            Insert_CALMODMODEL("-97,-920", connection, transaction)
            Insert_CALMODMODEL("-97,-921", connection, transaction)
            Insert_CALMODMODEL("-97,-922", connection, transaction)
            Insert_CALMODMODEL("-97,-923", connection, transaction)

            Insert_CALMODMODEL("-97,-940", connection, transaction)
            Insert_CALMODMODEL("-97,-941", connection, transaction)
            Insert_CALMODMODEL("-97,-942", connection, transaction)
            Insert_CALMODMODEL("-97,-943", connection, transaction)

            ' The shared -150 run for -97, identical to those under -95 and -96.
            Insert_CALMODMODEL("-97,-150", connection, transaction)
            Insert_CALMODMODEL("-97,-151", connection, transaction)
            Insert_CALMODMODEL("-97,-152", connection, transaction)
            Insert_CALMODMODEL("-97,-153", connection, transaction)
            Insert_CALMODMODEL("-97,-154", connection, transaction)
            Insert_CALMODMODEL("-97,-155", connection, transaction)
            Insert_CALMODMODEL("-97,-156", connection, transaction)
            Insert_CALMODMODEL("-97,-157", connection, transaction)
            Insert_CALMODMODEL("-97,-158", connection, transaction)
            Insert_CALMODMODEL("-97,-159", connection, transaction)

            Insert_CALMODMODEL("-97,-160", connection, transaction)
            Insert_CALMODMODEL("-97,-161", connection, transaction)
            Insert_CALMODMODEL("-97,-162", connection, transaction)
            Insert_CALMODMODEL("-97,-163", connection, transaction)

            Insert_CALMODMODEL("-97,-170", connection, transaction)
            Insert_CALMODMODEL("-97,-171", connection, transaction)
            Insert_CALMODMODEL("-97,-172", connection, transaction)
            Insert_CALMODMODEL("-97,-173", connection, transaction)
            Insert_CALMODMODEL("-97,-174", connection, transaction)
            Insert_CALMODMODEL("-97,-175", connection, transaction)
            Insert_CALMODMODEL("-97,-176", connection, transaction)
            Insert_CALMODMODEL("-97,-177", connection, transaction)
            Insert_CALMODMODEL("-97,-178", connection, transaction)
            Insert_CALMODMODEL("-97,-179", connection, transaction)
            Insert_CALMODMODEL("-97,-180", connection, transaction)
            Insert_CALMODMODEL("-97,-181", connection, transaction)
            Insert_CALMODMODEL("-97,-182", connection, transaction)
            Insert_CALMODMODEL("-97,-183", connection, transaction)

            '4. Adding new modules to the CALMODEL for MC2-IS calibrator
            Insert_CALMODMODEL("-98,-980", connection, transaction)
            ' -98 gets its own -980 to -982 modules, the -940 run and the -170 run, but none of
            ' -920 to -923 or -150 to -163.
            Insert_CALMODMODEL("-98,-981", connection, transaction)
            Insert_CALMODMODEL("-98,-982", connection, transaction)

            Insert_CALMODMODEL("-98,-940", connection, transaction)
            Insert_CALMODMODEL("-98,-941", connection, transaction)
            Insert_CALMODMODEL("-98,-942", connection, transaction)
            Insert_CALMODMODEL("-98,-943", connection, transaction)

            ' -170 to -183 for -98 complete the set shared with -90, -95, -96 and -97.
            Insert_CALMODMODEL("-98,-170", connection, transaction)
            Insert_CALMODMODEL("-98,-171", connection, transaction)
            Insert_CALMODMODEL("-98,-172", connection, transaction)
            Insert_CALMODMODEL("-98,-173", connection, transaction)
            Insert_CALMODMODEL("-98,-174", connection, transaction)
            Insert_CALMODMODEL("-98,-175", connection, transaction)
            Insert_CALMODMODEL("-98,-176", connection, transaction)
            Insert_CALMODMODEL("-98,-177", connection, transaction)
            Insert_CALMODMODEL("-98,-178", connection, transaction)
            Insert_CALMODMODEL("-98,-179", connection, transaction)
            Insert_CALMODMODEL("-98,-180", connection, transaction)
            Insert_CALMODMODEL("-98,-181", connection, transaction)
            Insert_CALMODMODEL("-98,-182", connection, transaction)
            Insert_CALMODMODEL("-98,-183", connection, transaction)

            '5. Add new Pressure External Modules to POC4
            Insert_CALMODMODEL("-1100,-11001", connection, transaction)
            ' Each -1100x module is linked only to -1100, matching the second value of its
            ' STDRANGE rows.
            Insert_CALMODMODEL("-1100,-11002", connection, transaction)
            Insert_CALMODMODEL("-1100,-11003", connection, transaction)

            '6. Add new Pressure External Modules to POC6
            Insert_CALMODMODEL("-1200,-12001", connection, transaction)
            ' Likewise, each -1200x module is linked only to -1200.
            Insert_CALMODMODEL("-1200,-12002", connection, transaction)
            Insert_CALMODMODEL("-1200,-12003", connection, transaction)
            Insert_CALMODMODEL("-1200,-12004", connection, transaction)

            '6. Add new Pressure Built-in Module 700P27 for System Informer (P27good model) to every calibrator
            'End P67 DM2 Digital Module calibrators       
            Insert_CALMODMODEL("-700,-2029", connection, transaction)
            ' Module -2029 is linked to calibrators -700, -701 and -200, none of which this method
            ' inserts. Its STDRANGE row further down carries 0 rather than any of these as its
            ' second value.
            Insert_CALMODMODEL("-701,-2029", connection, transaction)
            Insert_CALMODMODEL("-200,-2029", connection, transaction)

            '------------------------------------------------------------------------------------------------------------------
            '9. Addition of new STDRANGEs (this is a comprehensive listing of all StdRanges for Modules and calibrators ever 
            'existing until this version
            Dim strMeasured As String = "measured"
            ' Each label is first given an English default, then replaced by the localized lookup,
            ' which receives that same English text as its second argument. The localized values
            ' are joined into STDRANGE descriptions below, e.g. "V/1-60/" followed by the measured
            ' label.
            Dim strSourced As String = "sourced"
            strMeasured = Me.uiText.GetUniversalText("DBconv_spec_measured", "measured")
            strSourced = Me.uiText.GetUniversalText("DBconv_spec_sourced", "sourced")
            Dim strBarometric As String = "Barometric"
            ' Used only in the two barometric descriptions, prefixed by a fixed module text.
            strBarometric = Me.uiText.GetUniversalText("DBconv_barometric", "Barometric")
            Dim strGaugeFix As String = "gauge"
            Dim strAbs As String = "abs"
            ' The gauge and abs labels start the pressure descriptions. Gauge rows carry 1 and abs
            ' rows 4 as their ninth value.
            strGaugeFix = Me.uiText.GetUniversalText("DBconv_ptype_gauge", "gauge")
            strAbs = Me.uiText.GetUniversalText("DBconv_ptype_abs", "abs")
            Me.uiText.GetUniversalText("DBconv_ptype_diff", "diff")
            Dim strR3 As String = "3-wires"
            Dim strR4 As String = "4-wires"
            ' Used only in the ohm rows that carry 3 or 4 as their twelfth value: the row with 3
            ' gets the 3-wires label and the row with 4 the 4-wires label.
            strR3 = Me.uiText.GetUniversalText("DBconv_3wires", "3-wires")
            strR4 = Me.uiText.GetUniversalText("DBconv_4wires", "4-wires")

            '9.1 $Convertion_system$ module
            StdRangeAdd("-950,-97,?,-1,-1,-1,1,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.000005,6,0.02,2,1,0", "V/-1-1/" & strMeasured, connection, transaction)
            ' Compared with the V/-1-1 row, only the range bounds and the twenty-first and
            ' twenty-second values change: 0.000005,6 becomes 0.00025,5.
            StdRangeAdd("-950,-97,?,-1,-1,1,60,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.00025,5,0.02,2,1,0", "V/1-60/" & strMeasured, connection, transaction)
            ' The mA row carries -3 as its eighth value, where the V rows carry -2. All electrical
            ' rows share -1 as their fourth value.
            StdRangeAdd("-950,-97,?,-1,-1,-100,100,-3,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", "mA/-100-100/" & strMeasured, connection, transaction)
            ' The Hz row replaces 18,28 with -10,50. It leaves the eighteenth, nineteenth,
            ' twenty-first and twenty-second values NULL and keeps only 0.01,2 after them.
            StdRangeAdd("-950,-97,?,-1,-1,0.0027,50000,-5,NULL,NULL,NULL,NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", "Hz/0.0027-50000/" & strMeasured, connection, transaction)

            '9.2 $Thermometer$ module
            StdRangeAdd("-951,-97,?,-1,-1,-25,150,-1,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", "mV/-25-150/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-1,-2,-25,150,-1,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", "mV/-25-150/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-1,-2,-3,12,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0001,4,0.02,2,1,0", "V/-3-12/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-1,-2,0,25,-3,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", "mA/0-25/" & strSourced, connection, transaction)

            ' The two measured ohm rows differ in the twelfth value, 3 or 4, and in accuracy:
            ' 0.0135 with 3 wires, 0.0035 with 4.
            StdRangeAdd("-951,-97,?,-1,-1,0,4000,-70,NULL,NULL,NULL,3,NULL,-10,50,18,28,0.0015,4,-10,0.0135,4,0.02,2,1,0", "ohm/" & strR3 & "/0-4000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-1,-1,0,4000,-70,NULL,NULL,NULL,4,NULL,-10,50,18,28,0.0015,4,-10,0.0035,4,0.02,2,1,0", "ohm/" & strR4 & "/0-4000/" & strMeasured, connection, transaction)
            ' The sourced ohm row leaves the twelfth value NULL. It is the only row in this block
            ' with 2 as its twenty-fifth value, following 0.03,2,0.04,2.
            StdRangeAdd("-951,-97,?,-1,-2,0,4000,-70,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.03,2,0.04,2,2,0", "ohm/0-4000/" & strSourced, connection, transaction)
            ' The sourced frequency range starts at 0.0005 and ends at 10000, below the 50000 of
            ' the measured row in the -950 block.
            StdRangeAdd("-951,-97,?,-1,-2,0.0005,10000,-5,NULL,NULL,NULL,NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", "Hz/0.0005-10000/" & strSourced, connection, transaction)

            ' From here on, every row has -3 as its fourth value and -10 as its eighth. The
            ' eleventh value is what changes between sensor families: -53 on every Pt50 (385) row,
            ' -6 on Pt100 (385). Each platinum family has three sub-ranges; measured rows use 0.1,
            ' 0.2, 0.3 with 1, and sourced rows 0.15, 0.25, 0.35 with 2.
            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt50 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt50 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt50 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt50 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt50 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt50 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (385)/600-850/" & strSourced, connection, transaction)

            ' Pt200 (385) uses eleventh value -12. Its bounds and accuracy values are copied from
            ' Pt50 and Pt100.
            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt200 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt200 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt200 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt200 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt200 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt200 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt400 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt400 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt400 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt400 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt400 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt400 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt500 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt500 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt500 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt500 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt500 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt500 (385)/600-850/" & strSourced, connection, transaction)

            ' Pt1000 (385) keeps exactly the same ranges and accuracy values as the other (385)
            ' families; only the eleventh value, -14, and the description differ. Changing one
            ' family's limits therefore does not change the others.
            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt1000 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt1000 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt1000 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt1000 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt1000 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt1000 (385)/600-850/" & strSourced, connection, transaction)

            ' The four Pt100 variants that follow differ from Pt100 (385) only in the eleventh
            ' value (-24, -89, -88, -70) and in the coefficient inside the description.
            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (3926)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (3926)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (3926)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (3926)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (3926)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (3926)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (391)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (391)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (391)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (391)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (391)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (391)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (375)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (375)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (375)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (375)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (375)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (375)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,200,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (3923)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,600,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (3923)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,600,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (3923)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,200,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (3923)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,600,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (3923)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,600,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (3923)/600-850/" & strSourced, connection, transaction)

            ' The nickel families each have one range instead of three. Measured and sourced
            ' accuracies follow the 0.1 and 0.15 pattern of the platinum rows.
            StdRangeAdd("-951,-97,?,-3,-1,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Ni100 (618)/-60-180/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Ni100 (618)/-60-180/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Ni120 (672)/-80-260/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Ni120 (672)/-80-260/" & strSourced, connection, transaction)

            ' Cu10 (427) breaks the sourced pattern: 0.8,1 against 0.2,1 measured, instead of a
            ' 0.05 step.
            StdRangeAdd("-951,-97,?,-3,-1,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Cu10 (427)/-200-260/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "Cu10 (427)/-200-260/" & strSourced, connection, transaction)

            ' Thermocouple rows start here. The lowest B range, and each -270 to -200 range below,
            ' carry 0.004,3,0.02,2 and a final 1; the other ranges carry one accuracy value with
            ' NULL,NULL and a final 0.
            StdRangeAdd("-951,-97,?,-3,-1,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/0-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,400,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,2,1,NULL,NULL,1,0", "B/200-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,400,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "B/400-1820/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/0-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,400,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,2,1,NULL,NULL,1,0", "B/200-400/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,400,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "B/400-1820/" & strSourced, connection, transaction)

            ' RJ_INT rows repeat the plain rows with -2 instead of NULL as the thirteenth value.
            ' Where the plain row has a single accuracy value, the RJ_INT row raises it by 0.25:
            ' B/200-400 goes from 2 to 2.25, and B/400-1820 from 1 to 1.25.
            StdRangeAdd("-951,-97,?,-3,-1,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/RJ_INT/0-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,200,400,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,2.25,2,NULL,NULL,1,0", "B/RJ_INT/200-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,400,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "B/RJ_INT/400-1820/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/RJ_INT/0-200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,200,400,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,2.25,2,NULL,NULL,1,0", "B/RJ_INT/200-400/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,400,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "B/RJ_INT/400-1820/" & strSourced, connection, transaction)

            ' Type R uses eleventh value -7 and three sub-ranges, -50 to 0, 0 to 100 and 100 to
            ' 1768.
            StdRangeAdd("-951,-97,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "R/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,0,100,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "R/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,100,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.6,1,NULL,NULL,1,0", "R/100-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "R/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,100,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "R/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,100,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.6,1,NULL,NULL,1,0", "R/100-1768/" & strSourced, connection, transaction)

            ' Same 0.25 step for R: 1 becomes 1.25, 0.8 becomes 1.05 and 0.6 becomes 0.85. The
            ' twenty-second value moves from 1 to 2.
            StdRangeAdd("-951,-97,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "R/RJ_INT/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,0,100,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "R/RJ_INT/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,100,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,0.85,2,NULL,NULL,1,0", "R/RJ_INT/100-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "R/RJ_INT/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,100,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "R/RJ_INT/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,100,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,0.85,2,NULL,NULL,1,0", "R/RJ_INT/100-1768/" & strSourced, connection, transaction)

            ' Type S shares R's -50 to 0 row values but has only two sub-ranges, the upper one
            ' reaching 1768 with 0.7.
            StdRangeAdd("-951,-97,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "S/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,0,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.7,1,NULL,NULL,1,0", "S/0-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "S/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.7,1,NULL,NULL,1,0", "S/0-1768/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "S/RJ_INT/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,0,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,0.95,2,NULL,NULL,1,0", "S/RJ_INT/0-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "S/RJ_INT/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,0.95,2,NULL,NULL,1,0", "S/RJ_INT/0-1768/" & strSourced, connection, transaction)

            ' Type E's lowest range uses the 0.004,3,0.02,2 form with a final 1. The wide -200 to
            ' 1000 range uses 0.25,2.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "E/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "E/-200-1000/" & strSourced, connection, transaction)

            ' For E, the 0.25 step holds (0.25 becomes 0.5), but the twenty-second value drops
            ' from 2 to 1, the reverse of most other RJ_INT rows.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "E/RJ_INT/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "E/RJ_INT/-200-1000/" & strSourced, connection, transaction)

            ' Type J has one range, -210 to 1200, with the same value for measured and sourced.
            StdRangeAdd("-951,-97,?,-3,-1,-210,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "J/-210-1200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-210,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "J/-210-1200/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-210,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "J/RJ_INT/-210-1200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-210,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "J/RJ_INT/-210-1200/" & strSourced, connection, transaction)

            ' Type K has three sub-ranges. The top one, 1000 to 1372, uses 0.4 against 0.3 for
            ' -200 to 1000.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "K/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "K/1000-1372/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "K/-200-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "K/1000-1372/" & strSourced, connection, transaction)

            ' K RJ_INT: 0.3 becomes 0.55 and 0.4 becomes 0.65. The -270 to -200 row is unchanged
            ' apart from the thirteenth value.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "K/RJ_INT/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "K/RJ_INT/1000-1372/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "K/RJ_INT/-200-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "K/RJ_INT/1000-1372/" & strSourced, connection, transaction)

            ' Type N uses eleventh value -5 and a single upper range reaching 1300.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "N/-200-1300/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "N/-200-1300/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "N/RJ_INT/-200-1300/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "N/RJ_INT/-200-1300/" & strSourced, connection, transaction)

            ' Type T splits at -100: 0.3 below and 0.2 from -100 to 400.
            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,-100,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "T/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-100,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "T/-100-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,-100,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "T/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-100,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "T/-100-400/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-270,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-200,-100,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "T/RJ_INT/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-100,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "T/RJ_INT/-100-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-270,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,-100,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "T/RJ_INT/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-100,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "T/RJ_INT/-100-400/" & strSourced, connection, transaction)

            ' Type U uses the same split as T but extends to 600, with no -270 to -200 row.
            StdRangeAdd("-951,-97,?,-3,-1,-200,-100,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "U/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-100,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "U/-100-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,-100,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "U/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-100,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "U/-100-600/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,-100,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "U/RJ_INT/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,-100,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "U/RJ_INT/-100-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,-100,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "U/RJ_INT/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-100,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "U/RJ_INT/-100-600/" & strSourced, connection, transaction)

            ' Type L has one range, -200 to 900. Its RJ_INT variant below follows E's pattern:
            ' 0.25,2 becomes 0.5,1.
            StdRangeAdd("-951,-97,?,-3,-1,-200,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "L/-200-900/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "L/-200-900/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,-200,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "L/RJ_INT/-200-900/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,-200,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "L/RJ_INT/-200-900/" & strSourced, connection, transaction)

            ' Type C uses eleventh value -17 and three sub-ranges up to 2315, with accuracy 0.4,
            ' 0.8 and 1.2.
            StdRangeAdd("-951,-97,?,-3,-1,0,1000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "C/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "C/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "C/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "C/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "C/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "C/2000-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,0,1000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "C/RJ_INT/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "C/RJ_INT/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "C/RJ_INT/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "C/RJ_INT/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "C/RJ_INT/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "C/RJ_INT/2000-2315/" & strSourced, connection, transaction)

            ' Type G's low range 0 to 100 uses the 0.004 form with a final 1; the range up to 2315
            ' uses 1,1.
            StdRangeAdd("-951,-97,?,-3,-1,0,100,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,100,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "G/100-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,100,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,100,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "G/100-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,0,100,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/RJ_INT/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,100,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "G/RJ_INT/100-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,100,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/RJ_INT/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,100,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "G/RJ_INT/100-2315/" & strSourced, connection, transaction)

            ' The D rows use eleventh value -50 but otherwise copy the C rows value for value,
            ' including their RJ_INT variants. An edit to one of these blocks usually belongs in
            ' the other.
            StdRangeAdd("-951,-97,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "D/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "D/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "D/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "D/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "D/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "D/2000-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-951,-97,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "D/RJ_INT/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "D/RJ_INT/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "D/RJ_INT/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "D/RJ_INT/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "D/RJ_INT/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-951,-97,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "D/RJ_INT/2000-2315/" & strSourced, connection, transaction)

            '9.3 $Multifunction$ module
            'Next line: correct Submasking to allow [20,-20]% Rd for raising errors
            StdRangeAdd("-952,-97,?,-2,-1,-20,20,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.01,2,0.05,2,1,0", strGaugeFix & "/-20-20/ " & strMeasured, connection, transaction)
            'Next line: correct Submasking to allow [20,-20]% Rd for raising errors
            StdRangeAdd("-952,-97,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.11,2,0.05,2,1,0", strAbs & "/80-120/" & strMeasured, connection, transaction)

            '9.4 $Pressure Module 200_mC$ module
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMaxRange) and allow [20,-20]% Rd for raising errors
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-953,-97,?,-2,-1,-100,200,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0", strGaugeFix & "/-100-200/" & strMeasured, connection, transaction)
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMinRange)
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-953,-97,?,-2,-1,0,300,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.2,1,NULL,NULL,1,0", strAbs & "/0-300/" & strMeasured, connection, transaction)

            '9.5 $Pressure Module 2_C$ module
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMaxRange) and allow [20,-20]% Rd for raising errors
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-954,-97,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", strGaugeFix & "/-100-2000/" & strMeasured, connection, transaction)
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMinRange)
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-954,-97,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,1.1,1,NULL,NULL,1,0", strAbs & "/0-2100/" & strMeasured, connection, transaction)

            '9.6 $Pressure Module 20C$ module
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMaxRange) and allow [20,-20]% Rd for raising errors
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-955,-97,?,-2,-1,0,16000,-21,1,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8,0,NULL,NULL,1,0", strGaugeFix & "/0-16000/" & strMeasured, connection, transaction)
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMinRange)
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-955,-97,?,-2,-1,100,16100,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,8.1,1,NULL,NULL,1,0", strAbs & "/100-16100/" & strMeasured, connection, transaction)

            '9.7 $Pressure Module 160$ module
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-956,-97,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0", "IPM " & strBarometric, connection, transaction)

            '9.8 $Electrical Module IS$ module
            StdRangeAdd("-980,-98,?,-1,-1,-1,1,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.000005,6,0.02,2,1,0", "V/-1-1/" & strMeasured, connection, transaction)
            ' -980 repeats the -950 rows with -98 as the second value. The only range difference
            ' is the upper voltage range, V/1-30 here against V/1-60 for -950, with identical
            ' accuracy values.
            StdRangeAdd("-980,-98,?,-1,-1,1,30,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.00025,5,0.02,2,1,0", "V/1-30/" & strMeasured, connection, transaction)
            StdRangeAdd("-980,-98,?,-1,-1,-100,100,-3,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", "mA/-100-100/" & strMeasured, connection, transaction)
            ' The frequency row matches the -950 one exactly apart from the module and calibrator
            ' codes.
            StdRangeAdd("-980,-98,?,-1,-1,0.0027,50000,-5,NULL,NULL,NULL,NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", "Hz/0.0027-50000/" & strMeasured, connection, transaction)

            '9.9 $Thermometer IS$ module
            StdRangeAdd("-981,-98,?,-1,-1,-25,150,-1,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", "mV/-25-150/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-1,-2,-25,150,-1,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,0", "mV/-25-150/" & strSourced, connection, transaction)
            ' The one range difference from -951: the sourced voltage ends at 11 instead of 12.
            StdRangeAdd("-981,-98,?,-1,-2,-3,11,-2,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0001,4,0.02,2,1,0", "V/-3-11/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-1,-2,0,25,-3,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.0015,4,0.02,2,1,0", "mA/0-25/" & strSourced, connection, transaction)
            ' Same 3-wire and 4-wire ohm pair as the -951 block, distinguished by the twelfth
            ' value.
            StdRangeAdd("-981,-98,?,-1,-1,0,4000,-70,NULL,NULL,NULL,3,NULL,-10,50,18,28,0.0015,4,-10,0.0135,4,0.02,2,1,0", "ohm/" & strR3 & "/0-4000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-1,-1,0,4000,-70,NULL,NULL,NULL,4,NULL,-10,50,18,28,0.0015,4,-10,0.0035,4,0.02,2,1,0", "ohm/" & strR4 & "/0-4000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-1,-2,0,4000,-70,NULL,NULL,NULL,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.03,2,0.04,2,2,0", "ohm/0-4000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-1,-2,0.0005,10000,-5,NULL,NULL,NULL,NULL,NULL,-10,50,-10,50,NULL,NULL,-10,NULL,NULL,0.01,2,1,0", "Hz/0.0005-10000/" & strSourced, connection, transaction)

            ' The platinum families repeat with -981 and -98 in front. Each family's eleventh
            ' value is the same as in the -951 block.
            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt50 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt50 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt50 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt50 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt50 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-53,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt50 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-6,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt200 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt200 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt200 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt200 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt200 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-12,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt200 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt400 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt400 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt400 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt400 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt400 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-56,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt400 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt500 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt500 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt500 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt500 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt500 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-13,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt500 (385)/600-850/" & strSourced, connection, transaction)

            ' Pt1000 (385) for -981, eleventh value -14, identical in every other value to its
            ' -951 counterpart.
            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt1000 (385)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt1000 (385)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt1000 (385)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt1000 (385)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt1000 (385)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-14,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt1000 (385)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (3926)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (3926)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (3926)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (3926)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (3926)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-24,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (3926)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (391)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (391)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (391)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (391)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (391)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-89,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (391)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (375)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (375)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (375)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (375)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (375)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-88,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (375)/600-850/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,200,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Pt100 (3923)/-200-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,600,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Pt100 (3923)/200-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,600,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "Pt100 (3923)/600-850/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,200,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Pt100 (3923)/-200-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,600,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "Pt100 (3923)/200-600/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,600,850,-10,NULL,1,-70,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.35,2,NULL,NULL,1,0", "Pt100 (3923)/600-850/" & strSourced, connection, transaction)

            ' The nickel and copper rows repeat the -951 values exactly, including Cu10's 0.8
            ' sourced accuracy.
            StdRangeAdd("-981,-98,?,-3,-1,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Ni100 (618)/-60-180/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-60,180,-10,NULL,1,-101,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Ni100 (618)/-60-180/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.1,1,NULL,NULL,1,0", "Ni120 (672)/-80-260/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-80,260,-10,NULL,1,-11,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.15,2,NULL,NULL,1,0", "Ni120 (672)/-80-260/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "Cu10 (427)/-200-260/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,260,-10,NULL,1,-15,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "Cu10 (427)/-200-260/" & strSourced, connection, transaction)

            ' Because each family is written once per module, changing a thermocouple accuracy for
            ' one module means editing the matching line in the other module's block too.
            StdRangeAdd("-981,-98,?,-3,-1,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/0-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,400,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,2,1,NULL,NULL,1,0", "B/200-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,400,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "B/400-1820/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,200,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/0-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,400,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,2,1,NULL,NULL,1,0", "B/200-400/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,400,1820,-10,NULL,1,-1,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "B/400-1820/" & strSourced, connection, transaction)

            ' The B RJ_INT rows carry -2 as the thirteenth value and the same 2.25 and 1.25 as the
            ' -951 block.
            StdRangeAdd("-981,-98,?,-3,-1,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/RJ_INT/0-200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,200,400,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,2.25,2,NULL,NULL,1,0", "B/RJ_INT/200-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,400,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "B/RJ_INT/400-1820/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "B/RJ_INT/0-200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,200,400,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,2.25,2,NULL,NULL,1,0", "B/RJ_INT/200-400/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,400,1820,-10,NULL,1,-1,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "B/RJ_INT/400-1820/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "R/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,0,100,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "R/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,100,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.6,1,NULL,NULL,1,0", "R/100-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "R/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,100,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "R/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,100,1768,-10,NULL,1,-7,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.6,1,NULL,NULL,1,0", "R/100-1768/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "R/RJ_INT/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,0,100,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "R/RJ_INT/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,100,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,0.85,2,NULL,NULL,1,0", "R/RJ_INT/100-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "R/RJ_INT/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,100,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "R/RJ_INT/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,100,1768,-10,NULL,1,-7,NULL,-2,-10,50,18,28,0.0015,4,-10,0.85,2,NULL,NULL,1,0", "R/RJ_INT/100-1768/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "S/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,0,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.7,1,NULL,NULL,1,0", "S/0-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "S/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1768,-10,NULL,1,-8,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.7,1,NULL,NULL,1,0", "S/0-1768/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "S/RJ_INT/-50-0/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,0,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,0.95,2,NULL,NULL,1,0", "S/RJ_INT/0-1768/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "S/RJ_INT/-50-0/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1768,-10,NULL,1,-8,NULL,-2,-10,50,18,28,0.0015,4,-10,0.95,2,NULL,NULL,1,0", "S/RJ_INT/0-1768/" & strSourced, connection, transaction)

            ' E rows for -981, with the same low-range form and the 0.25 to 0.5 step on the RJ_INT
            ' variant.
            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "E/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1000,-10,NULL,1,-2,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "E/-200-1000/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "E/RJ_INT/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "E/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1000,-10,NULL,1,-2,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "E/RJ_INT/-200-1000/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-210,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "J/-210-1200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-210,1200,-10,NULL,1,-3,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "J/-210-1200/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-210,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "J/RJ_INT/-210-1200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-210,1200,-10,NULL,1,-3,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "J/RJ_INT/-210-1200/" & strSourced, connection, transaction)

            ' K rows for -981. The top range keeps 0.4 plain and 0.65 with RJ_INT.
            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "K/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "K/1000-1372/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1000,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "K/-200-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "K/1000-1372/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "K/RJ_INT/-200-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "K/RJ_INT/1000-1372/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "K/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1000,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "K/RJ_INT/-200-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "K/RJ_INT/1000-1372/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "N/-200-1300/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1300,-10,NULL,1,-5,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "N/-200-1300/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "N/RJ_INT/-200-1300/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "N/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,1300,-10,NULL,1,-5,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "N/RJ_INT/-200-1300/" & strSourced, connection, transaction)

            ' T rows for -981, split at -100 as in the -951 block.
            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,-100,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "T/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-100,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "T/-100-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,-100,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "T/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-100,400,-10,NULL,1,-9,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "T/-100-400/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-270,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/RJ_INT/-270--200/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-200,-100,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "T/RJ_INT/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-100,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "T/RJ_INT/-100-400/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-270,-200,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "T/RJ_INT/-270--200/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,-100,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "T/RJ_INT/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-100,400,-10,NULL,1,-9,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "T/RJ_INT/-100-400/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,-100,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "U/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-100,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "U/-100-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,-100,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.3,1,NULL,NULL,1,0", "U/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-100,600,-10,NULL,1,-19,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.2,1,NULL,NULL,1,0", "U/-100-600/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,-100,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "U/RJ_INT/-200--100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,-100,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "U/RJ_INT/-100-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,-100,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.55,2,NULL,NULL,1,0", "U/RJ_INT/-200--100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-100,600,-10,NULL,1,-19,NULL,-2,-10,50,18,28,0.0015,4,-10,0.45,2,NULL,NULL,1,0", "U/RJ_INT/-100-600/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "L/-200-900/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,900,-10,NULL,1,-18,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.25,2,NULL,NULL,1,0", "L/-200-900/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,-200,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "L/RJ_INT/-200-900/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,-200,900,-10,NULL,1,-18,NULL,-2,-10,50,18,28,0.0015,4,-10,0.5,1,NULL,NULL,1,0", "L/RJ_INT/-200-900/" & strSourced, connection, transaction)

            ' C rows for -981. The D block further down again copies them apart from its eleventh
            ' value, -50.
            StdRangeAdd("-981,-98,?,-3,-1,0,1000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "C/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "C/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "C/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "C/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,2000,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "C/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "C/2000-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,0,1000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "C/RJ_INT/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "C/RJ_INT/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "C/RJ_INT/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "C/RJ_INT/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,2000,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "C/RJ_INT/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,2000,2315,-10,NULL,1,-17,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "C/RJ_INT/2000-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,0,100,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,100,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "G/100-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,100,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,100,2315,-10,NULL,1,-87,NULL,NULL,-10,50,18,28,0.0015,4,-10,1,1,NULL,NULL,1,0", "G/100-2315/" & strSourced, connection, transaction)

            StdRangeAdd("-981,-98,?,-3,-1,0,100,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/RJ_INT/0-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,100,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "G/RJ_INT/100-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,100,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,0.004,3,0.02,2,1,1", "G/RJ_INT/0-100/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,100,2315,-10,NULL,1,-87,NULL,-2,-10,50,18,28,0.0015,4,-10,1.25,2,NULL,NULL,1,0", "G/RJ_INT/100-2315/" & strSourced, connection, transaction)

            ' D rows for -981, matching C value for value except the eleventh value.
            StdRangeAdd("-981,-98,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "D/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "D/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "D/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.4,1,NULL,NULL,1,0", "D/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,0.8,1,NULL,NULL,1,0", "D/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,NULL,-10,50,18,28,0.0015,4,-10,1.2,1,NULL,NULL,1,0", "D/2000-2315/" & strSourced, connection, transaction)

            ' Last -981 rows, the D RJ_INT variants with 0.65, 1.05 and 1.45.
            StdRangeAdd("-981,-98,?,-3,-1,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "D/RJ_INT/0-1000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "D/RJ_INT/1000-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-1,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "D/RJ_INT/2000-2315/" & strMeasured, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,0,1000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,0.65,2,NULL,NULL,1,0", "D/RJ_INT/0-1000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,1000,2000,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.05,2,NULL,NULL,1,0", "D/RJ_INT/1000-2000/" & strSourced, connection, transaction)
            StdRangeAdd("-981,-98,?,-3,-2,2000,2315,-10,NULL,1,-50,NULL,-2,-10,50,18,28,0.0015,4,-10,1.45,2,NULL,NULL,1,0", "D/RJ_INT/2000-2315/" & strSourced, connection, transaction)

            '9.10 $Multifunction Module IS$ module
            'Next line: correct Submasking to be within the width of the sensor (<=ComputingMaxRange) and allow [20,-20]% Rd for raising errors
            'Error Reported C-28-13: It was not Abs >=80
            'Next line makes a duplicate key and can be accepted
            StdRangeAdd("-982,-98,?,-2,-1,80,120,-21,4,NULL,NULL,NULL,NULL,-10,50,15,35,0.001,3,-10,0.1,1,NULL,NULL,1,0", "IPM-IS " & strBarometric, connection, transaction)

            '9.11 $Pressure Module 1N$ module
            'Error reported C-28-10 
            StdRangeAdd("-11001,-1100,?,-2,-1,-95,600,-21,1,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,0.3,1,NULL,NULL,1,0", strGaugeFix & "/-95-600/" & strMeasured, connection, transaction)
            ' Each abs row's bounds are its gauge row's bounds plus 100: -95 to 600 becomes 5 to
            ' 700 here. The same offset holds for -11002, -11003, every -1200x pair and the
            ' earlier pressure pairs for -952 to -955. These modules use 0,40,10,30 where the
            ' older modules use -10,50,15,35.
            StdRangeAdd("-11001,-1100,?,-2,-1,5,700,-21,4,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,0.8,1,NULL,NULL,1,0", strAbs & "/5-700/" & strMeasured, connection, transaction)

            ' This description is built with spaces around its separators (" / -95 - 2000 / "),
            ' unlike its siblings, so any code matching descriptions by exact text must use this
            ' spacing.
            StdRangeAdd("-11002,-1100,?,-2,-1,-95,2000,-21,1,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,1,1,NULL,NULL,1,0", strGaugeFix & " / -95 - 2000 / " & strMeasured, connection, transaction)
            ' For -1100x, the abs accuracy is 0.5 above the gauge accuracy: 1 against 1.5 here,
            ' 0.3 against 0.8 for -11001, and 3 against 3.5 for -11003.
            StdRangeAdd("-11002,-1100,?,-2,-1,5,2100,-21,4,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,1.5,1,NULL,NULL,1,0", strAbs & "/5-2100/" & strMeasured, connection, transaction)

            ' Largest -1100 module: gauge 0 to 6000, abs 100 to 6100.
            StdRangeAdd("-11003,-1100,?,-2,-1,0,6000,-21,1,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,3,1,NULL,NULL,1,0", strGaugeFix & "/0-6000/" & strMeasured, connection, transaction)
            StdRangeAdd("-11003,-1100,?,-2,-1,100,6100,-21,4,NULL,NULL,NULL,NULL,0,40,10,30,0.01,2,-10,3.5,1,NULL,NULL,1,0", strAbs & "/100-6100/" & strMeasured, connection, transaction)

            ' -1200x rows use 0,50,15,45 and leave the eighteenth and nineteenth values NULL,
            ' unlike the 0.01,2 of the -1100x rows.
            StdRangeAdd("-12001,-1200,?,-2,-1,-100,100,-21,1,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.025,3,NULL,NULL,1,0", strGaugeFix & "/-100-100/" & strMeasured, connection, transaction)
            StdRangeAdd("-12001,-1200,?,-2,-1,0,200,-21,4,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.035,3,NULL,NULL,1,0", strAbs & "/0-200/" & strMeasured, connection, transaction)

            ' For -1200x, abs accuracy sits just above gauge: 0.15 against 0.16 here, 0.025
            ' against 0.035 for -12001.
            StdRangeAdd("-12002,-1200,?,-2,-1,-100,600,-21,1,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.15,2,NULL,NULL,1,0", strGaugeFix & "/-100-600/" & strMeasured, connection, transaction)
            StdRangeAdd("-12002,-1200,?,-2,-1,0,700,-21,4,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.16,2,NULL,NULL,1,0", strAbs & "/0-700/" & strMeasured, connection, transaction)

            ' Same small step for -12003: 0.5 gauge, 0.51 abs.
            StdRangeAdd("-12003,-1200,?,-2,-1,-100,2000,-21,1,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.5,1,NULL,NULL,1,0", strGaugeFix & "/-100-2000/" & strMeasured, connection, transaction)
            StdRangeAdd("-12003,-1200,?,-2,-1,0,2100,-21,4,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,0.51,2,NULL,NULL,1,0", strAbs & "/0-2100/" & strMeasured, connection, transaction)

            ' Widest -1200 module: gauge -100 to 7000, abs 0 to 7100, with accuracy 1.75 and 1.76.
            StdRangeAdd("-12004,-1200,?,-2,-1,-100,7000,-21,1,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,1.75,2,NULL,NULL,1,0", strGaugeFix & "/-100-7000/" & strMeasured, connection, transaction)
            StdRangeAdd("-12004,-1200,?,-2,-1,0,7100,-21,4,NULL,NULL,NULL,NULL,0,50,15,45,NULL,NULL,-10,1.76,2,NULL,NULL,1,0", strAbs & "/0-7100/" & strMeasured, connection, transaction)

            '9.12 Other changes
            StdRangeAdd("-2029,0,?,-2,-1,0,2070,-21,1,NULL,NULL,NULL,NULL,0,50,0,50,0,0,-10,NULL,NULL,0.05,2,1,0", "P27", connection, transaction)

            '------------------------------------------------------------------------------------------------------------------
            '10 SensorTypes and MeasUnits
            sqlSB.Length = 0
            ' Renames by code, with literal text that is not localized, unlike the model and
            ' family names above.
            sqlSB.Append("UPDATE SENSORTYPE SET VALUE = 'Pt500 (3924)' WHERE CODE = -134")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            sqlSB.Length = 0
            ' Second rename. The row keeps its code -135 even though references to it are moved
            ' away below.
            sqlSB.Append("UPDATE SENSORTYPE SET VALUE = 'Pt1000 (3924)' WHERE CODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

            sqlSB.Length = 0
            ' References to -135 move to -134 in both STYPECODE and EXTSTYPECODE of ENTITY,
            ' ENTITYHISTORY and MODRANGE. Each table needs two statements because each filters on
            ' one column; a row holding -135 in both columns is caught by both.
            sqlSB.Append("UPDATE ENTITY SET STYPECODE = -134 WHERE STYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            sqlSB.Length = 0
            ' Second column of ENTITY. After this, no ENTITY row refers to -135.
            sqlSB.Append("UPDATE ENTITY SET EXTSTYPECODE = -134 WHERE EXTSTYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)


            sqlSB.Length = 0
            ' History rows are repointed too, so afterwards no ENTITYHISTORY row refers to -135
            ' either.
            sqlSB.Append("UPDATE ENTITYHISTORY SET STYPECODE = -134 WHERE STYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            sqlSB.Length = 0
            ' EXTSTYPECODE in the history table, handled like the ENTITY column.
            sqlSB.Append("UPDATE ENTITYHISTORY SET EXTSTYPECODE = -134 WHERE EXTSTYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)


            sqlSB.Length = 0
            ' MODRANGE gets the same pair of updates. Any other table that stores sensor type
            ' codes would need the same two statements.
            sqlSB.Append("UPDATE MODRANGE SET STYPECODE = -134 WHERE STYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)
            sqlSB.Length = 0
            ' Last repointing update, and the final data statement of the conversion.
            sqlSB.Append("UPDATE MODRANGE SET EXTSTYPECODE = -134 WHERE EXTSTYPECODE = -135")
            Me.ExecuteConversionSentence(sqlSB.ToString, connection, transaction)

            ' Reports progress through the delegate only when every statement above has succeeded.
            ' An exception jumps past it to the rethrow.
            _updateProgressBar.Invoke(24)

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace. Nothing is rolled
            ' back here; the caller owns the transaction.
            Throw
        End Try

    End Sub
#End Region

End Class
