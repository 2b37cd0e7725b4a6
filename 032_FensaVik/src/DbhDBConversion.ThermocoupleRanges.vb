' Applies one data conversion step to the STDRANGE and MODRANGE tables, on an OleDb connection and
' transaction that the caller opens and passes in. The single method builds SQL text in one reused
' StringBuilder and sends each statement through ExecuteConversionSentence, then adds a long
' series of STDRANGE rows through StdRangeAdd. The steps run in a fixed order: delete listed rows,
' assign type codes by range-name prefix in both tables, rename one range, insert new rows, and
' finally report progress through the _updateProgressBar delegate. Any exception stops the
' sequence and propagates unchanged, leaving commit or rollback to whoever holds the transaction.
Imports System.Text
Imports BwDbCache
Imports System.Data.OleDb

Imports ValleRo
Imports ValtaRa
Imports PrivoTia

Partial Public Class DbhDBConversion
	Inherits DbhBase

#Region " Private methods"

	''' <summary>
	''' Every statement and insert receives the same connection and transaction, so the caller can
	''' commit or roll back the whole conversion as one unit; this method itself does neither. Order
	''' matters: the deletes run first, then the prefix-based type updates, then the rename, and the
	''' inserts last, so the UPDATE filters in steps 2 to 4 only ever see rows that existed before
	''' this method started (minus those just deleted).
	''' </summary>
	Private Sub ConvertToVersion_1_12(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
		' Everything up to the progress callback runs inside this block; a failure at any
		' statement skips all remaining statements and the callback.
		Try
			' One builder is reused for every statement; after each execution its Length is set to
			' 0 so the next statement starts from empty text instead of being appended to the
			' previous SQL.
			Dim sqlStatement As New StringBuilder()

			'1. Delete all items from St. Ranges table that belongs to -1000: or -500:
			sqlStatement.Append("DELETE FROM STDRANGE WHERE ")
			' Rows are chosen by CODE alone, with no model, name or quantity filter, so exactly
			' these CODE values are removed wherever they are; a listed CODE that matches no row
			' simply deletes nothing, which SQL does not treat as an error.
			sqlStatement.Append("CODE = 2742 OR CODE = 2743 OR CODE = 2620 OR CODE = 2621 OR CODE = 2727 ")
			sqlStatement.Append("OR CODE = 2728 OR CODE = 2729 OR CODE = 2707 OR CODE = 2708 OR CODE = 2551")
			sqlStatement.Append("OR CODE = 2709 OR CODE = 2710 OR CODE = 2703 OR CODE = 2704 OR CODE = 2705 ")
			sqlStatement.Append("OR CODE = 2706 OR CODE = 2633 OR CODE = 2634 OR CODE = 2635 OR CODE = 2636 ")
			sqlStatement.Append("OR CODE = 2605 OR CODE = 2606 OR CODE = 2607 OR CODE = 2576 OR CODE = 2577 ")
			sqlStatement.Append("OR CODE = 2595 OR CODE = 2596 OR CODE = 2574 OR CODE = 2575 OR CODE = 2550")
			sqlStatement.Append("OR CODE = 2548 OR CODE = 2549")
			' Runs the accumulated text as one statement through the class helper, passing the
			' caller's connection and transaction so it joins the same unit of work as every later
			' step.
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			' Setting Length to 0 discards the text but keeps the builder's allocated capacity, so
			' the same buffer is reused for the next statement.
			sqlStatement.Length = 0

			'2. Set new special types to model L/ ranges -500:
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -18 WHERE ")
			' SQL gives AND higher precedence than OR, so each line's three conditions form one
			' group and a row is updated when it matches any group: model -500, -700, -800 or
			' -9000, a name starting with L/, and quantity -3. The space in '- 500' is a unary
			' minus, equal to -500. Example: a row of model -800 named 'L/CJ_INT/0-900' with
			' QUANTITYCODE -3 gets STYPECODE -18; the same name under model -600 is not touched
			' here.
			sqlStatement.Append("(MODULEMODELCODE = - 500) AND (RANGENAME LIKE 'L/%') AND (QUANTITYCODE = - 3) OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 700) AND (RANGENAME LIKE 'L/%') AND (QUANTITYCODE = - 3) OR ")
			' The missing space before OR is still valid SQL because the closing parenthesis
			' already ends the previous token.
			sqlStatement.Append("(MODULEMODELCODE = - 800) AND (RANGENAME LIKE 'L/%') AND (QUANTITYCODE = - 3)OR ")
			' The last group carries no trailing OR, so the WHERE clause ends cleanly before the
			' text is executed.
			sqlStatement.Append("(MODULEMODELCODE = - 9000) AND (RANGENAME LIKE 'L/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'3. Set new special types to model U/ ranges -500:
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -19 WHERE ")
			' Same four model groups as the L/ update, but names starting with U/ receive -19. A
			' name cannot start with both L/ and U/, so rows set to -18 above are never retyped
			' here.
			sqlStatement.Append("(MODULEMODELCODE = - 500) AND (RANGENAME LIKE 'U/%') AND (QUANTITYCODE = - 3) OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 700) AND (RANGENAME LIKE 'U/%') AND (QUANTITYCODE = - 3) OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 800) AND (RANGENAME LIKE 'U/%') AND (QUANTITYCODE = - 3) OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 9000) AND (RANGENAME LIKE 'U/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' The model is not read from MODRANGE; it comes from the joined CALMODULE row through
			' CALMODULECODE, and the IN subquery returns the MODRANGE CODE values that qualify, so
			' the outer UPDATE touches only those rows. Besides model, L/ prefix and quantity -3,
			' a row must have ISMANUFSPEC = 1; rows with any other ISMANUFSPEC value keep their
			' STYPECODE. The model column is MODMODELCODE in CALMODULE, not MODULEMODELCODE as in
			' STDRANGE.
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = - 18 WHERE MODRANGE.CODE IN ")
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			' An INNER JOIN drops MODRANGE rows whose CALMODULECODE has no matching CALMODULE row,
			' so such ranges are never changed by these MODRANGE updates.
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			' As in the STDRANGE statements, AND binds tighter than OR, so each pair of lines
			' forms one model group inside the subquery's WHERE.
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 500) AND (MODRANGE.RANGENAME LIKE 'L/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 700) AND (MODRANGE.RANGENAME LIKE 'L/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 800) AND (MODRANGE.RANGENAME LIKE 'L/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 9000) AND (MODRANGE.RANGENAME LIKE 'L/%') AND ")
			' The final parenthesis closes the IN subquery opened on the first line of this
			' statement.
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' Mirror of the previous MODRANGE update for the U/ prefix, assigning -19 under the
			' same join, model, quantity and ISMANUFSPEC conditions.
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = - 19 WHERE MODRANGE.CODE IN ")
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 500) AND (MODRANGE.RANGENAME LIKE 'U/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 700) AND (MODRANGE.RANGENAME LIKE 'U/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 800) AND (MODRANGE.RANGENAME LIKE 'U/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1) OR ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 9000) AND (MODRANGE.RANGENAME LIKE 'U/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'4. Set new special types to model -500: The rest of special items
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -1 WHERE ")
			' From here each prefix of model -600 gets its own type code: B/ -1, E/ -2, J/ -3, K/
			' -4, N/ -5, R/ -7, S/ -8 and T/ -9. Each of these statements has a single condition
			' group, so no OR precedence is involved.
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'B/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' The prefix includes the slash, so only names beginning exactly with 'E/' match; a
			' name such as 'EX/...' does not.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -2 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'E/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' The prefixes in these statements are disjoint, so their order among themselves does
			' not change the result.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -3 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'J/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' Example: a model -600 row named 'K/CJ_EXT/0-1000' with QUANTITYCODE -3 becomes -4;
			' the same row with any other quantity code keeps its type.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -4 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'K/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' N/ rows become -5, the same value that the N/ rows inserted further down carry in
			' their eleventh field.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -5 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'N/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' R/ maps to -7, the value carried by the R/ rows added in steps 6 and 7.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -7 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'R/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' Like the other prefix updates, model -600 rows with a different QUANTITYCODE are
			' left alone.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -8 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'S/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			' T/ maps to -9; this is the last STDRANGE prefix update, and the MODRANGE statements
			' that follow repeat the same mapping.
			sqlStatement.Append("UPDATE STDRANGE SET STYPECODE = -9 WHERE ")
			sqlStatement.Append("(MODULEMODELCODE = - 600) AND (RANGENAME LIKE 'T/%') AND (QUANTITYCODE = - 3)")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'B/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -1 WHERE MODRANGE.CODE IN ")
			' Each MODRANGE counterpart uses the same code as its STDRANGE statement, but only for
			' rows with ISMANUFSPEC = 1 whose CALMODULE has model -600.
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'B/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'E/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -2 WHERE MODRANGE.CODE IN ")
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'E/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'J/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -3 WHERE MODRANGE.CODE IN ")
			' The subquery selects CODE values from MODRANGE itself, and the outer UPDATE then
			' matches them through IN.
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'J/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'K/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -4 WHERE MODRANGE.CODE IN ")
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'K/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'N/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -5 WHERE MODRANGE.CODE IN ")
			' N/ gets -5 under the same join and ISMANUFSPEC = 1 rule.
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'N/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'R/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -7 WHERE MODRANGE.CODE IN ")
			' R/ gets -7 for MODRANGE rows with ISMANUFSPEC = 1 under model -600.
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'R/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'S/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -8 WHERE MODRANGE.CODE IN ")
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'S/%') AND ")
			' The leading space in this fragment is harmless, because whitespace between SQL
			' tokens is ignored.
			sqlStatement.Append(" (MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'T/
			sqlStatement.Append("UPDATE MODRANGE SET STYPECODE = -9 WHERE MODRANGE.CODE IN ")
			' After this statement both tables carry the model -600 prefix mapping, MODRANGE only
			' for rows with ISMANUFSPEC = 1.
			sqlStatement.Append("(SELECT MODRANGE.CODE FROM MODRANGE INNER JOIN ")
			sqlStatement.Append("CALMODULE ON MODRANGE.CALMODULECODE = CALMODULE.CODE WHERE ")
			sqlStatement.Append("(CALMODULE.MODMODELCODE = - 600) AND (MODRANGE.RANGENAME LIKE 'T/%') AND ")
			sqlStatement.Append("(MODRANGE.QUANTITYCODE = - 3) AND (MODRANGE.ISMANUFSPEC = 1))")
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)
			sqlStatement.Length = 0

			'5. Modify names of models to -9000
			'Change B/JC_NONE/800-1820 and -9000 name
			sqlStatement.Append("UPDATE STDRANGE SET RANGENAME = 'B/CJ_NONE/800-1820' WHERE ")
			' The name is compared with '=' rather than LIKE, so only a name exactly equal to
			' 'B/CJ_NONE' becomes 'B/CJ_NONE/800-1820', and a name that already has a suffix is
			' left as it is. The groups cover models -500, -700 and -9000, and no QUANTITYCODE
			' filter applies.
			sqlStatement.Append("(MODULEMODELCODE = - 500) AND (RANGENAME = 'B/CJ_NONE') OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 700) AND (RANGENAME = 'B/CJ_NONE') OR ")
			sqlStatement.Append("(MODULEMODELCODE = - 9000) AND (RANGENAME = 'B/CJ_NONE')")
			' A rename that matches no rows leaves the table unchanged without raising an error,
			' so running this against data without that name still lets the conversion continue.
			ExecuteConversionSentence(sqlStatement.ToString(), connection, transaction)

			'6. Insert new Setpoints (external ones)
			'U/CJ_EXT/0-600 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-19,NULL,-1,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "U/CJ_EXT/0-600 out", connection, transaction)
			'U/CJ_EXT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,-1,-10,50,15,35,0.001,3,-10,0.15,2,0.1,1,1,0", "U/CJ_EXT/-200-0 out", connection, transaction)

			'U/CJ_INT/0-600 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-19,NULL,-2,-10,50,15,35,0.001,3,-10,0.25,2,0.01,2,1,0", "U/CJ_INT/0-600 out", connection, transaction)
			'U/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,-2,-10,50,15,35,0.001,3,-10,0.25,2,0.1,1,1,0", "U/CJ_INT/-200-0 out", connection, transaction)

			'U/CJ_MAN/0-600 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-19,NULL,-3,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "U/CJ_MAN/0-600 out", connection, transaction)
			'U/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,-3,-10,50,15,35,0.001,3,-10,0.15,2,0.1,1,1,0", "U/CJ_MAN/-200-0 out", connection, transaction)

			'U/CJ_NONE/0-600 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-19,NULL,-4,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "U/CJ_NONE/0-600 out", connection, transaction)
			'U/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-19,NULL,-4,-10,50,15,35,0.001,3,-10,0.15,2,0.1,1,1,0", "U/CJ_NONE/-200-0 out", connection, transaction)

			'L/CJ_EXT/0-900 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,900,-10,NULL,1,-18,NULL,-1,-10,50,15,35,0.001,3,-10,0.13,2,0.02,2,1,0", "L/CJ_EXT/0-900 out", connection, transaction)
			'L/CJ_EXT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,-1,-10,50,15,35,0.001,3,-10,0.13,2,0.07,2,1,0", "L/CJ_EXT/-200-0 out", connection, transaction)

			'L/CJ_INT/0-900 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,900,-10,NULL,1,-18,NULL,-2,-10,50,15,35,0.001,3,-10,0.23,2,0.02,2,1,0", "L/CJ_INT/0-900 out", connection, transaction)
			'L/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,-2,-10,50,15,35,0.001,3,-10,0.23,2,0.07,2,1,0", "L/CJ_INT/-200-0 out", connection, transaction)

			'L/CJ_MAN/0-900 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,900,-10,NULL,1,-18,NULL,-3,-10,50,15,35,0.001,3,-10,0.13,2,0.02,2,1,0", "L/CJ_MAN/0-900 out", connection, transaction)
			'L/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,-3,-10,50,15,35,0.001,3,-10,0.13,2,0.07,2,1,0", "L/CJ_MAN/-200-0 out", connection, transaction)

			'L/CJ_NONE/0-900 out 
			StdRangeAdd("-9000,-900,?,-3,-2,0,900,-10,NULL,1,-18,NULL,-4,-10,50,15,35,0.001,3,-10,0.13,2,0.02,2,1,0", "L/CJ_NONE/0-900 out", connection, transaction)
			'L/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-18,NULL,-4,-10,50,15,35,0.001,3,-10,0.13,2,0.07,2,1,0", "L/CJ_NONE/-200-0 out", connection, transaction)

			'T/CJ_EXT/0-400 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,400,-10,NULL,1,-9,NULL,-1,-10,50,15,35,0.001,3,-10,0.1,1,0.01,2,1,0", "T/CJ_EXT/0-400 out", connection, transaction)
			'T/CJ_EXT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,-1,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "T/CJ_EXT/-200-0 out", connection, transaction)
			'T/CJ_EXT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,-1,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "T/CJ_EXT/-250--200 out", connection, transaction)

			'T/CJ_INT/0-400 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,400,-10,NULL,1,-9,NULL,-2,-10,50,15,35,0.001,3,-10,0.2,1,0.01,2,1,0", "T/CJ_INT/0-400 out", connection, transaction)
			'T/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,-2,-10,50,15,35,0.001,3,-10,0.2,1,0.1,1,1,0", "T/CJ_INT/-200-0 out", connection, transaction)
			'T/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,-2,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "T/CJ_INT/-250--200 out", connection, transaction)

			'T/CJ_MAN/0-400 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,400,-10,NULL,1,-9,NULL,-3,-10,50,15,35,0.001,3,-10,0.1,1,0.01,2,1,0", "T/CJ_MAN/0-400 out", connection, transaction)
			'T/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,-3,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "T/CJ_MAN/-200-0 out", connection, transaction)
			'T/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,-3,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "T/CJ_MAN/-250--200 out", connection, transaction)

			'T/CJ_NONE/0-400 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,400,-10,NULL,1,-9,NULL,-4,-10,50,15,35,0.001,3,-10,0.1,1,0.01,2,1,0", "T/CJ_NONE/0-400 out", connection, transaction)
			'T/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-9,NULL,-4,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "T/CJ_NONE/-200-0 out", connection, transaction)
			'T/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-250,-200,-10,NULL,1,-9,NULL,-4,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "T/CJ_NONE/-250--200 out", connection, transaction)

			'S/CJ_EXT/0-50 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,50,-10,NULL,1,-8,NULL,-1,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_EXT/0-50 out", connection, transaction)
			'S/CJ_EXT/1500-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,-1,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_EXT/1500-1768 out", connection, transaction)
			'S/CJ_EXT/-3
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-1,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "S/CJ_EXT/-50-0 out", connection, transaction)
			'S/CJ_EXT/50-1500 out
			StdRangeAdd("-9000,-900,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,-1,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "S/CJ_EXT/50-1500 out", connection, transaction)

			'S/CJ_INT/0-50 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,50,-10,NULL,1,-8,NULL,-2,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "S/CJ_INT/0-50 out", connection, transaction)
			'S/CJ_INT/1500-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,-2,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "S/CJ_INT/1500-1768 out", connection, transaction)
			'S/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-2,-10,50,15,35,0.001,3,-10,1.1,1,NULL,NULL,1,0", "S/CJ_INT/-50-0 out", connection, transaction)
			'S/CJ_INT/50-1500
			StdRangeAdd("-9000,-900,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,-2,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_INT/50-1500 out", connection, transaction)

			'S/CJ_MAN/0-50 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,50,-10,NULL,1,-8,NULL,-3,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_MAN/0-50 out", connection, transaction)
			'S/CJ_MAN/1500-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,-3,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_MAN/1500-1768 out", connection, transaction)
			'S/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-3,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "S/CJ_MAN/-50-0 out", connection, transaction)
			'S/CJ_MAN/50-1500 out
			StdRangeAdd("-9000,-900,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,-3,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "S/CJ_MAN/50-1500 out", connection, transaction)

			'S/CJ_NONE/0-50 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,50,-10,NULL,1,-8,NULL,-4,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_NONE/0-50 out", connection, transaction)
			'S/CJ_NONE/1500-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1500,1768,-10,NULL,1,-8,NULL,-4,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "S/CJ_NONE/1500-1768 out", connection, transaction)
			'S/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-8,NULL,-4,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "S/CJ_NONE/-50-0 out", connection, transaction)
			'S/CJ_NONE/50-1500 out
			StdRangeAdd("-9000,-900,?,-3,-2,50,1500,-10,NULL,1,-8,NULL,-4,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "S/CJ_NONE/50-1500 out", connection, transaction)

			'R/CJ_EXT/0-150 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,150,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_EXT/0-150 out", connection, transaction)
			'R/CJ_EXT/1400-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_EXT/1400-1768 out", connection, transaction)
			'R/CJ_EXT/150-1400 out
			StdRangeAdd("-9000,-900,?,-3,-2,150,1400,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_EXT/150-1400 out", connection, transaction)
			'R/CJ_EXT/-3 out
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_EXT/-50-0 out", connection, transaction)

			'R/CJ_INT/0-150 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,150,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "R/CJ_INT/0-150 out", connection, transaction)
			'R/CJ_INT/1400-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_INT/1400-1768 out", connection, transaction)
			'R/CJ_INT/150-1400 out
			StdRangeAdd("-9000,-900,?,-3,-2,150,1400,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_INT/150-1400 out", connection, transaction)
			'R/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,1.1,1,NULL,NULL,1,0", "R/CJ_INT/-50-0 out", connection, transaction)

			'R/CJ_MAN/0-150 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,150,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_MAN/0-150 out", connection, transaction)
			'R/CJ_MAN/1400-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_MAN/1400-1768 out", connection, transaction)
			'R/CJ_MAN/150-1400 out
			StdRangeAdd("-9000,-900,?,-3,-2,150,1400,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_MAN/150-1400 out", connection, transaction)
			'R/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_MAN/-50-0 out", connection, transaction)

			'R/CJ_NONE/0-150 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,150,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_NONE/0-150 out", connection, transaction)
			'R/CJ_NONE/1400-1768 out
			StdRangeAdd("-9000,-900,?,-3,-2,1400,1768,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_NONE/1400-1768 out", connection, transaction)
			'R/CJ_NONE/150-1400 out
			StdRangeAdd("-9000,-900,?,-3,-2,150,1400,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_NONE/150-1400 out", connection, transaction)
			'R/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-50,0,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_NONE/-50-0 out", connection, transaction)

			'N/CJ_EXT/0-750 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,750,-10,NULL,1,-5,NULL,-1,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "N/CJ_EXT/0-750 out", connection, transaction)
			'N/CJ_EXT/-2
			StdRangeAdd("-9000,-900,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,-1,-10,50,15,35,0.001,3,-10,0.15,2,0.05,2,1,0", "N/CJ_EXT/-100-0 out", connection, transaction)
			' Each StdRangeAdd call passes a comma-separated value list with a ? in the third
			' position, plus the range name as a separate argument. In these calls the first value
			' is model -9000, the fourth is -3 like the QUANTITYCODE in the updates, the sixth and
			' seventh are the bounds written in the name, and the eleventh is the type code steps
			' 2 to 4 give that prefix (-5 for N/). Here bounds -200 and -100 match '-200--100'.
			StdRangeAdd("-9000,-900,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.2,1,1,0", "N/CJ_EXT/-200--100 out", connection, transaction)
			'N/CJ_EXT/750-1300 out
			StdRangeAdd("-9000,-900,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "N/CJ_EXT/750-1300 out", connection, transaction)

			'N/CJ_INT/0-750 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,750,-10,NULL,1,-5,NULL,-2,-10,50,15,35,0.001,3,-10,0.25,2,0.01,2,1,0", "N/CJ_INT/0-750 out", connection, transaction)
			'N/CJ_INT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,-2,-10,50,15,35,0.001,3,-10,0.25,2,0.05,2,1,0", "N/CJ_INT/-100-0 out", connection, transaction)
			' The CJ_INT row of this subrange puts 0.1,1 in the pair after -10 that the CJ_EXT,
			' CJ_MAN and CJ_NONE rows leave as NULL,NULL. Across the N/ rows of one variant, the
			' subranges -200 to -100, -100 to 0, 0 to 750 and 750 to 1300 share endpoints and
			' together span -200 to 1300.
			StdRangeAdd("-9000,-900,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.2,1,1,0", "N/CJ_INT/-200--100 out", connection, transaction)
			'N/CJ_INT/750-1300 out
			StdRangeAdd("-9000,-900,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.03,2,1,0", "N/CJ_INT/750-1300 out", connection, transaction)

			'N/CJ_MAN/0-750 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,750,-10,NULL,1,-5,NULL,-3,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "N/CJ_MAN/0-750 out", connection, transaction)
			'N/CJ_MAN/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,-3,-10,50,15,35,0.001,3,-10,0.15,2,0.05,2,1,0", "N/CJ_MAN/-100-0 out", connection, transaction)
			' As for CJ_EXT, the CJ_MAN row of this subrange passes NULL for both values of the
			' pair that the 0-750 row sets to 0.15,2, and 0.2,1 for the following pair.
			StdRangeAdd("-9000,-900,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.2,1,1,0", "N/CJ_MAN/-200--100 out", connection, transaction)
			'N/CJ_MAN/750-1300 out
			StdRangeAdd("-9000,-900,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "N/CJ_MAN/750-1300 out", connection, transaction)

			'N/CJ_NONE/0-750 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,750,-10,NULL,1,-5,NULL,-4,-10,50,15,35,0.001,3,-10,0.15,2,0.01,2,1,0", "N/CJ_NONE/0-750 out", connection, transaction)
			'N/CJ_NONE/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-100,0,-10,NULL,1,-5,NULL,-4,-10,50,15,35,0.001,3,-10,0.15,2,0.05,2,1,0", "N/CJ_NONE/-100-0 out", connection, transaction)
			' Identical to the CJ_MAN row except for the thirteenth value, which is -4 instead of
			' -3; the thirteenth value runs -1, -2, -3 and -4 for CJ_EXT, CJ_INT, CJ_MAN and
			' CJ_NONE throughout these calls.
			StdRangeAdd("-9000,-900,?,-3,-2,-200,-100,-10,NULL,1,-5,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.2,1,1,0", "N/CJ_NONE/-200--100 out", connection, transaction)
			'N/CJ_NONE/750-1300 out
			StdRangeAdd("-9000,-900,?,-3,-2,750,1300,-10,NULL,1,-5,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "N/CJ_NONE/750-1300 out", connection, transaction)

			'K/CJ_EXT/0-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,-1,-10,50,15,35,0.001,3,-10,0.1,1,0.02,2,1,0", "K/CJ_EXT/0-1000 out", connection, transaction)
			'K/CJ_EXT/1000-1372 out
			StdRangeAdd("-9000,-900,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "K/CJ_EXT/1000-1372 out", connection, transaction)
			'K/CJ_EXT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,-1,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "K/CJ_EXT/-200-0 out", connection, transaction)

			'K/CJ_INT/0-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,-2,-10,50,15,35,0.001,3,-10,0.2,1,0.02,2,1,0", "K/CJ_INT/0-1000 out", connection, transaction)
			'K/CJ_INT/1000-1372 out
			StdRangeAdd("-9000,-900,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.03,2,1,0", "K/CJ_INT/1000-1372 out", connection, transaction)
			'K/CJ_INT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,-2,-10,50,15,35,0.001,3,-10,0.2,1,0.1,1,1,0", "K/CJ_INT/-200-0 out", connection, transaction)

			'K/CJ_MAN/0-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,-3,-10,50,15,35,0.001,3,-10,0.1,1,0.02,2,1,0", "K/CJ_MAN/0-1000 out", connection, transaction)
			'K/CJ_MAN/1000-1372 out
			StdRangeAdd("-9000,-900,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "K/CJ_MAN/1000-1372 out", connection, transaction)
			'K/CJ_MAN/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,-3,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "K/CJ_MAN/-200-0 out", connection, transaction)

			'K/CJ_NONE/0-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1000,-10,NULL,1,-4,NULL,-4,-10,50,15,35,0.001,3,-10,0.1,1,0.02,2,1,0", "K/CJ_NONE/0-1000 out", connection, transaction)
			'K/CJ_NONE/1000-1372 out
			StdRangeAdd("-9000,-900,?,-3,-2,1000,1372,-10,NULL,1,-4,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.03,2,1,0", "K/CJ_NONE/1000-1372 out", connection, transaction)
			'K/CJ_NONE/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-4,NULL,-4,-10,50,15,35,0.001,3,-10,0.1,1,0.1,1,1,0", "K/CJ_NONE/-200-0 out", connection, transaction)

			'J/CJ_EXT/0-1200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,-1,-10,50,15,35,0.001,3,-10,0.08,2,0.02,2,1,0", "J/CJ_EXT/0-1200 out", connection, transaction)
			'J/CJ_EXT/-2 two
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,-1,-10,50,15,35,0.001,3,-10,0.08,2,0.07,2,1,0", "J/CJ_EXT/-200-0 out", connection, transaction)

			'J/CJ_INT/0-1200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,-2,-10,50,15,35,0.001,3,-10,0.18,2,0.02,2,1,0", "J/CJ_INT/0-1200 out", connection, transaction)
			'J/CJ_INT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,-2,-10,50,15,35,0.001,3,-10,0.18,2,0.07,2,1,0", "J/CJ_INT/-200-0 out", connection, transaction)

			'J/CJ_MAN/0-1200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,-3,-10,50,15,35,0.001,3,-10,0.08,2,0.02,2,1,0", "J/CJ_MAN/0-1200 out", connection, transaction)
			'J/CJ_MAN/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,-3,-10,50,15,35,0.001,3,-10,0.08,2,0.07,2,1,0", "J/CJ_MAN/-200-0 out", connection, transaction)

			'J/CJ_NONE/0-1200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,1200,-10,NULL,1,-3,NULL,-4,-10,50,15,35,0.001,3,-10,0.08,2,0.02,2,1,0", "J/CJ_NONE/0-1200 out", connection, transaction)
			'J/CJ_NONE/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-3,NULL,-4,-10,50,15,35,0.001,3,-10,0.08,2,0.07,2,1,0", "J/CJ_NONE/-200-0 out", connection, transaction)

			'E/CJ_EXT/0-600 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-2,NULL,-1,-10,50,15,35,0.001,3,-10,0.07,2,0.015,3,1,0", "E/CJ_EXT/0-600 out", connection, transaction)
			'E/CJ_EXT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,-1,-10,50,15,35,0.001,3,-10,0.07,2,0.08,2,1,0", "E/CJ_EXT/-200-0 out", connection, transaction)
			' E/ has four subranges per variant, -270 to -200, -200 to 0, 0 to 600 and 600 to
			' 1000, together spanning -270 to 1000. In this CJ_EXT row the first pair after -10 is
			' NULL,NULL and the second is 0.02,2, and the type value -2 matches the E/ update
			' above.
			StdRangeAdd("-9000,-900,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "E/CJ_EXT/-270--200 out", connection, transaction)
			'E/CJ_EXT/600-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.026,3,1,0", "E/CJ_EXT/600-1000 out", connection, transaction)

			'E/CJ_INT/0-600 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-2,NULL,-2,-10,50,15,35,0.001,3,-10,0.17,2,0.015,3,1,0", "E/CJ_INT/0-600 out", connection, transaction)
			'E/CJ_INT/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,-2,-10,50,15,35,0.001,3,-10,0.17,2,0.08,2,1,0", "E/CJ_INT/-200-0 out", connection, transaction)
			' The CJ_INT row fills the first pair with 0.1,1 where the other three variants pass
			' NULL,NULL; the CJ_INT 600-1000 row below does the same.
			StdRangeAdd("-9000,-900,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.02,2,1,0", "E/CJ_INT/-270--200 out", connection, transaction)
			'E/CJ_INT/600-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.026,3,1,0", "E/CJ_INT/600-1000 out", connection, transaction)

			'E/CJ_MAN/0-600 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-2,NULL,-3,-10,50,15,35,0.001,3,-10,0.07,2,0.015,3,1,0", "E/CJ_MAN/0-600 out", connection, transaction)
			'E/CJ_MAN/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,-3,-10,50,15,35,0.001,3,-10,0.07,2,0.08,2,1,0", "E/CJ_MAN/-200-0 out", connection, transaction)
			' Same values as the CJ_EXT row for this subrange except the thirteenth value, -3.
			StdRangeAdd("-9000,-900,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "E/CJ_MAN/-270--200 out", connection, transaction)
			'E/CJ_MAN/600-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.026,3,1,0", "E/CJ_MAN/600-1000 out", connection, transaction)

			'E/CJ_NONE/0-600 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,600,-10,NULL,1,-2,NULL,-4,-10,50,15,35,0.001,3,-10,0.07,2,0.015,3,1,0", "E/CJ_NONE/0-600 out", connection, transaction)
			'E/CJ_NONE/-2 (two)
			StdRangeAdd("-9000,-900,?,-3,-2,-200,0,-10,NULL,1,-2,NULL,-4,-10,50,15,35,0.001,3,-10,0.07,2,0.08,2,1,0", "E/CJ_NONE/-200-0 out", connection, transaction)
			' With -4 this completes the four variants, -1 to -4, for the -270 to -200 subrange.
			StdRangeAdd("-9000,-900,?,-3,-2,-270,-200,-10,NULL,1,-2,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "E/CJ_NONE/-270--200 out", connection, transaction)
			'E/CJ_NONE/600-1000 out
			StdRangeAdd("-9000,-900,?,-3,-2,600,1000,-10,NULL,1,-2,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.026,3,1,0", "E/CJ_NONE/600-1000 out", connection, transaction)

			'B/CJ_EXT/200-500 out
			StdRangeAdd("-9000,-900,?,-3,-2,200,500,-10,NULL,1,-1,NULL,-1,-10,50,15,35,0.001,3,-10,2,0,NULL,NULL,1,0", "B/CJ_EXT/200-500 out", connection, transaction)
			'B/CJ_EXT/500-800 out
			StdRangeAdd("-9000,-900,?,-3,-2,500,800,-10,NULL,1,-1,NULL,-1,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "B/CJ_EXT/500-800 out", connection, transaction)
			'B/CJ_EXT/0-200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-1,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "B/CJ_EXT/0-200 out", connection, transaction)
			'B/CJ_EXT/800-1820 out
			StdRangeAdd("-9000,-900,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,-1,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "B/CJ_EXT/800-1820 out", connection, transaction)

			'B/CJ_INT/200-500 out
			StdRangeAdd("-9000,-900,?,-3,-2,200,500,-10,NULL,1,-1,NULL,-2,-10,50,15,35,0.001,3,-10,2.1,1,NULL,NULL,1,0", "B/CJ_INT/200-500 out", connection, transaction)
			'B/CJ_INT/500-800 out
			StdRangeAdd("-9000,-900,?,-3,-2,500,800,-10,NULL,1,-1,NULL,-2,-10,50,15,35,0.001,3,-10,0.9,1,NULL,NULL,1,0", "B/CJ_INT/500-800 out", connection, transaction)
			'B/CJ_INT/0-200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-2,-10,50,15,35,0.001,3,-10,0.1,1,0.02,2,1,0", "B/CJ_INT/0-200 out", connection, transaction)
			'B/CJ_INT/800-1820 out
			StdRangeAdd("-9000,-900,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,-2,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "B/CJ_INT/800-1820 out", connection, transaction)

			'B/CJ_MAN/200-500 out
			StdRangeAdd("-9000,-900,?,-3,-2,200,500,-10,NULL,1,-1,NULL,-3,-10,50,15,35,0.001,3,-10,2,0,NULL,NULL,1,0", "B/CJ_MAN/200-500 out", connection, transaction)
			'B/CJ_MAN/500-800 out
			StdRangeAdd("-9000,-900,?,-3,-2,500,800,-10,NULL,1,-1,NULL,-3,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "B/CJ_MAN/500-800 out", connection, transaction)
			'B/CJ_MAN/0-200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-3,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "B/CJ_MAN/0-200 out", connection, transaction)
			'B/CJ_MAN/800-1820 out
			StdRangeAdd("-9000,-900,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,-3,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "B/CJ_MAN/800-1820 out", connection, transaction)

			'B/CJ_NONE/200-500 out
			StdRangeAdd("-9000,-900,?,-3,-2,200,500,-10,NULL,1,-1,NULL,-4,-10,50,15,35,0.001,3,-10,2,0,NULL,NULL,1,0", "B/CJ_NONE/200-500 out", connection, transaction)
			'B/CJ_NONE/500-800 out
			StdRangeAdd("-9000,-900,?,-3,-2,500,800,-10,NULL,1,-1,NULL,-4,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "B/CJ_NONE/500-800 out", connection, transaction)
			'B/CJ_NONE/0-200 out
			StdRangeAdd("-9000,-900,?,-3,-2,0,200,-10,NULL,1,-1,NULL,-4,-10,50,15,35,0.001,3,-10,NULL,NULL,0.02,2,1,0", "B/CJ_NONE/0-200 out", connection, transaction)
			'B/CJ_NONE/800-1820 out
			StdRangeAdd("-9000,-900,?,-3,-2,800,1820,-10,NULL,1,-1,NULL,-4,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "B/CJ_NONE/800-1820 out", connection, transaction)

			'7. New internal setpoints
			'R/CJ_EXT/0-150
			StdRangeAdd("-9000,-900,?,-3,-1,0,150,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_EXT/0-150", connection, transaction)
			'R/CJ_EXT/1400-1768
			StdRangeAdd("-9000,-900,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_EXT/1400-1768", connection, transaction)
			'R/CJ_EXT/150-1400
			StdRangeAdd("-9000,-900,?,-3,-1,150,1400,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_EXT/150-1400", connection, transaction)
			'R/CJ_EXT/-3
			StdRangeAdd("-9000,-900,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-1,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_EXT/-50-0", connection, transaction)
			'R/CJ_INT/0-150
			StdRangeAdd("-9000,-900,?,-3,-1,0,150,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.8,1,NULL,NULL,1,0", "R/CJ_INT/0-150", connection, transaction)
			'R/CJ_INT/1400-1768
			StdRangeAdd("-9000,-900,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_INT/1400-1768", connection, transaction)
			'R/CJ_INT/150-1400
			StdRangeAdd("-9000,-900,?,-3,-1,150,1400,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_INT/150-1400", connection, transaction)
			'R/CJ_INT/-2
			StdRangeAdd("-9000,-900,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-2,-10,50,15,35,0.001,3,-10,1.1,1,NULL,NULL,1,0", "R/CJ_INT/-50-0", connection, transaction)
			'R/CJ_MAN/0-150
			StdRangeAdd("-9000,-900,?,-3,-1,0,150,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_MAN/0-150", connection, transaction)
			'R/CJ_MAN/1400-1768
			StdRangeAdd("-9000,-900,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_MAN/1400-1768", connection, transaction)
			'R/CJ_MAN/150-1400
			StdRangeAdd("-9000,-900,?,-3,-1,150,1400,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_MAN/150-1400", connection, transaction)
			'R/CJ_MAN/-2
			StdRangeAdd("-9000,-900,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-3,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_MAN/-50-0", connection, transaction)
			'R/CJ_NONE/0-150
			StdRangeAdd("-9000,-900,?,-3,-1,0,150,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.7,1,NULL,NULL,1,0", "R/CJ_NONE/0-150", connection, transaction)
			'R/CJ_NONE/1400-1768
			StdRangeAdd("-9000,-900,?,-3,-1,1400,1768,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.6,1,NULL,NULL,1,0", "R/CJ_NONE/1400-1768", connection, transaction)
			'R/CJ_NONE/150-1400
			StdRangeAdd("-9000,-900,?,-3,-1,150,1400,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,0.5,1,NULL,NULL,1,0", "R/CJ_NONE/150-1400", connection, transaction)
			'R/CJ_NONE/-2
			StdRangeAdd("-9000,-900,?,-3,-1,-50,0,-10,NULL,1,-7,NULL,-4,-10,50,15,35,0.001,3,-10,1,0,NULL,NULL,1,0", "R/CJ_NONE/-50-0", connection, transaction)

			' Reached only after every delete, update, rename and insert above has run without an
			' exception, so this call is skipped whenever a step fails. Just before it, step 7
			' adds sixteen R/ rows, four subranges for each of the four CJ variants, whose fifth
			' value is -1 where every 'out' row of step 6 has -2, and whose names carry no ' out'
			' suffix.
			_updateProgressBar.Invoke(2)

		Catch ex As Exception
			' Throw without an operand rethrows the caught exception with its original stack
			' trace. The method does not roll back, so undoing the statements that already ran
			' depends on how the caller handles the transaction.
			Throw
		End Try
	End Sub

#End Region

End Class
