' Converts a calibration database's data for version 1.32, running every statement through one
' OleDb connection and transaction supplied by the caller. It first fills a default ACCEPTANCECODE
' into calibration procedures that lack one. It then adds calibrator model -1600 and its module
' models, links that calibrator to new and existing module models, and inserts several hundred
' standard ranges. Last, it deletes and re-adds some ranges of calibrator model -1400 and adjusts
' temperature and TEMPCOEFF values on existing STDRANGE rows. Progress is reported as 92 before
' the work and 100 after it, and any exception passes to the caller unchanged.
Imports System.Data.OleDb
Imports System.Data.Common
Imports ValleRo.PubTypes
Imports ValtaRa.DbRecords
Imports BwDbCache



Partial Public Class DbhDBConversion

	Inherits DbhBase

#Region "Conversió desde 1.31.x a 1.32 - o -1.32.x"

	''' <summary>
	''' Runs as one step of a larger conversion. It receives an already open connection and a
	''' transaction and passes both to every database helper it calls. Nothing here opens, commits
	''' or rolls back anything, so the caller must start the transaction on this same connection
	''' before the call and finish it afterwards. The steps run strictly in the order written, and
	''' the final UPDATEs also reach rows added earlier in the method, such as the new -16011
	''' ranges.
	''' </summary>
	Private Sub ConvertToVersion_1_32(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)

		' One builder serves the three ACCEPTANCECODE statements. Each use first resets it by
		' setting Length to 0; without that reset, the second Append would join its UPDATE to the
		' first and send the two statements run together as one text. The remaining statements in
		' the method are passed as string literals and do not use the builder.
		Dim querySentence As New System.Text.StringBuilder

		' Reports 92 through the progress delegate before any work. The only other report is 100,
		' after the last UPDATE. The bar therefore stays at 92 during the several hundred calls
		' below, and if any of them throws, 100 is never reported.
		_updateProgressBar.Invoke(92)

		' Every statement below sits in this block, so a failure at any point leaves the method
		' through the Catch with the same exception.
		Try
			'Actualitza la propietat ACCEPTANCECODE dels procediments que no eren calibrables i no tenen ACCEPTANCECODE
			'per defecte s'els hi assigna [ACCEPTANCECODE = -2]
			querySentence.Length = 0
			' Covers procedures whose function has EVENTCLASSCODE 1 or 3. The subquery joins
			' CALPROCEDURE to FUNC on FUNCCODE and returns the matching procedure codes, and the
			' outer IS NULL test limits the change to rows that have no value yet. Example: a
			' procedure on a class 3 function with ACCEPTANCECODE NULL becomes -2, while one that
			' already holds 5 keeps 5. Running the statement again changes nothing, because no row
			' it set is still NULL.
			querySentence.Append("UPDATE CALPROCEDURE SET ACCEPTANCECODE = -2 WHERE ACCEPTANCECODE IS NULL AND CODE IN (SELECT CODE FROM CALPROCEDURE INNER JOIN  FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHERE (FUNC.EVENTCLASSCODE IN (1,3)))")
			' Sends the builder's text with the same connection and transaction that every other
			' call in this method receives.
			ExecuteConversionSentence(querySentence.ToString, connection, transaction)

			'Actualitza la propietat ACCEPTANCECODE dels procediments que eren "semi-calibrables" i no tenen ACCEPTANCECODE
			'per defecte s'els hi assigna [ACCEPTANCECODE = -2]
			querySentence.Length = 0
			' Covers class 2 functions whose procedure has SWAUTOTESTING = 0. The SWAUTOTESTING
			' test is on the outer CALPROCEDURE row, outside the subquery, so it is read from the
			' procedure being updated. A class 2 procedure whose SWAUTOTESTING is NULL, or any
			' value other than 0 or 1, is matched neither here nor in the next statement and keeps
			' ACCEPTANCECODE NULL.
			querySentence.Append("UPDATE CALPROCEDURE SET ACCEPTANCECODE = -2 WHERE ACCEPTANCECODE IS NULL AND CODE IN (SELECT CODE FROM CALPROCEDURE INNER JOIN  FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHERE FUNC.EVENTCLASSCODE =2) AND CALPROCEDURE.SWAUTOTESTING = 0")
			ExecuteConversionSentence(querySentence.ToString, connection, transaction)

			'Actualitza la propietat ACCEPTANCECODE dels procediments que eren calibrables i que tenen el SWAUTOTESTING = 1 i no tenen ACCEPTANCECODE, 
			'per defecte s'els hi assigna [ACCEPTANCECODE = -1]
			querySentence.Length = 0
			' Uses the same class 2 filter, but for procedures with SWAUTOTESTING = 1, which
			' receive -1 instead of -2. This runs after the two earlier UPDATEs and also requires
			' ACCEPTANCECODE IS NULL, so it cannot overwrite a value either of them wrote, and a
			' procedure gets at most one default from the three statements. Example: class 2,
			' SWAUTOTESTING 1 and ACCEPTANCECODE NULL ends as -1, while SWAUTOTESTING 0 would
			' already be -2 and is not matched here.
			querySentence.Append("UPDATE CALPROCEDURE SET ACCEPTANCECODE = -1 WHERE ACCEPTANCECODE IS NULL AND CODE IN (SELECT CODE FROM CALPROCEDURE INNER JOIN  FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE WHERE FUNC.EVENTCLASSCODE =2) AND CALPROCEDURE.SWAUTOTESTING = 1")
			ExecuteConversionSentence(querySentence.ToString, connection, transaction)

			' Each GetUniversalText call takes a key and English wording. These four results are
			' looked up once and then concatenated into the labels of hundreds of StdRangeAdd
			' rows, so the label text stored for each range is whatever these calls return when
			' the conversion runs.
			Dim stringMeasured As String = uiText.GetUniversalText("DBconv_spec_measured", "measured")
			' The sourced text ends the labels of rows whose fifth value is -2, and the measured
			' text ends those whose fifth value is -1. That pairing holds in each row below that
			' uses either string.
			Dim stringSourced As String = uiText.GetUniversalText("DBconv_spec_sourced", "sourced")
			' The wire-count texts appear only in measured resistance and RTD labels. In those
			' rows the twelfth value is 4 where the 4-wire text is used and 3 where the 3-wire
			' text is used. Sourced rows leave that value NULL and drop the wire part from the
			' label.
			Dim string3Wires As String = uiText.GetUniversalText("DBconv_3wires", "3-wires")
			Dim string4Wires As String = uiText.GetUniversalText("DBconv_4wires", "4-wires")

			'CALMODEL -1600--MC6-Ex Calibrator (Intrinsically Safe Calibrator and Communicator)
			SystemCodeGenerationSetting("CALMODEL", False, connection, transaction)
			' Adds calibrator model -1600. This value list carries its own closing parenthesis, as
			' the InsertModuleModel lists do, while the StdRangeAdd and Insert_CALMODMODEL lists
			' do not, so each list must keep the form its helper is called with here. The ?
			' follows OleDb's positional placeholder style, and the looked-up name is the only
			' other text given to the call.
			InsertCalibratorModel(uiText.GetUniversalText("DBconv_MC6-Ex_Calibrator", "Intrinsically Safe Calibrator and Communicator"), "-1600, -1, 'MC6-Ex', ?, 1, 0, 0)", connection, transaction)
			' Flips the CALMODEL setting back to True only after the insert that supplies the
			' explicit code -1600. The False/True pair brackets exactly the inserts that carry
			' their own negative codes, so moving the True call above the insert would put the
			' insert outside that window.
			SystemCodeGenerationSetting("CALMODEL", True, connection, transaction)

			'MODULEMODEL -16001--MC6-Ex Electrical Measurement Module
			'MODULEMODEL -16002--MC6-Ex Electrical Generation Section
			'MODULEMODEL -16003--MC6-Ex RTD/Resistance Measurement and Simulation Section
			'MODULEMODEL -16004--MC6-Ex RTD/Resistance Measurement Section
			'MODULEMODEL -16005--MC6-Ex TC/mV Measurement and Simulation Section
			'MODULEMODEL -16006--MC6-Ex TC/mV Measurement Section
			SystemCodeGenerationSetting("MODULEMODEL", False, connection, transaction)

			' First of 17 module model rows, all with explicit codes and all inside the False/True
			' window for MODULEMODEL. In each list the short name appears twice, before and after
			' the ?, so a rename must change both copies. The trailing 256, 0, 1, 0 is the same
			' for every module model added here.
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_IN", "MC6-Ex Electrical Measurement Module"), "-16001, 'IN', ?, 'IN', 256, 0, 1, 0)", connection, transaction)
			' The section short names keep a space after the slash, as in 'TC-R-OUT/ OUT', and
			' that spelling is repeated identically in both places within each list.
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_TC-R-OUT-OUT", "MC6-Ex Electrical Generation Section"), "-16002, 'TC-R-OUT/ OUT', ?, 'TC-R-OUT/ OUT', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_TC-R-OUT-R1", "MC6-Ex RTD/Resistance Measurement and Simulation Section"), "-16003, 'TC-R-OUT/ R1', ?, 'TC-R-OUT/ R1', 256, 0, 1, 0)", connection, transaction)
			' -16003 and -16004 each get their own module model row. Further down, the ranges of
			' -16004 copy only the measured ranges of -16003.
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_TC-R-OUT-R2", "MC6-Ex RTD/Resistance Measurement Section"), "-16004, 'TC-R-OUT/ R2', ?, 'TC-R-OUT/ R2', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_TC-R-OUT-TC1", "MC6-Ex TC/mV Measurement and Simulation Section"), "-16005, 'TC-R-OUT/ TC1', ?, 'TC-R-OUT/ TC1', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_TC-R-OUT-TC2", "MC6-Ex TC/mV Measurement Section"), "-16006, 'TC-R-OUT/ TC2', ?, 'TC-R-OUT/ TC2', 256, 0, 1, 0)", connection, transaction)
			' Eleven pressure module models, -16010 to -16020, all look up the same text key, so
			' they share one long name and differ only in code and short name. The codes jump from
			' -16006 to -16010, so -16007 to -16009 are not used by this method.
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16010, 'PB-Ex', ?, 'PB-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16011, 'P10mD-Ex', ?, 'P10mD-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16012, 'P100m-Ex', ?, 'P100m-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16013, 'P400mC-Ex', ?, 'P400mC-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16014, 'P1C-Ex', ?, 'P1C-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16015, 'P2C-Ex', ?, 'P2C-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16016, 'P6C-Ex', ?, 'P6C-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16017, 'P20C-Ex', ?, 'P20C-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16018, 'P60-Ex', ?, 'P60-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16019, 'P100-Ex', ?, 'P100-Ex', 256, 0, 1, 0)", connection, transaction)
			InsertModuleModel(uiText.GetUniversalText("DBconv_MC6-Ex_PressureMod", "MC6-Ex Pressure Module"), "-16020, 'P160-Ex', ?, 'P160-Ex', 256, 0, 1, 0)", connection, transaction)
			' Restores the MODULEMODEL setting after the last explicit-code insert, -16020. Any
			' module model inserted after this line would fall outside the False window.
			SystemCodeGenerationSetting("MODULEMODEL", True, connection, transaction)

			'CALMODMODEL (MC6-Ex)
			Insert_CALMODMODEL("-1600, -16001", connection, transaction)
			' Links calibrator -1600 to module models. Each string is a two-value list, calibrator
			' code first and module code second, with no closing parenthesis. With the row above,
			' 53 links are made: the 17 module models just inserted and 36 older codes below.
			' Unlike the model inserts above, these inserts are not bracketed by
			' SystemCodeGenerationSetting calls.
			Insert_CALMODMODEL("-1600, -16002", connection, transaction)
			Insert_CALMODMODEL("-1600, -16003", connection, transaction)
			Insert_CALMODMODEL("-1600, -16004", connection, transaction)
			Insert_CALMODMODEL("-1600, -16005", connection, transaction)
			Insert_CALMODMODEL("-1600, -16006", connection, transaction)
			Insert_CALMODMODEL("-1600, -16010", connection, transaction)
			Insert_CALMODMODEL("-1600, -16011", connection, transaction)
			Insert_CALMODMODEL("-1600, -16012", connection, transaction)
			Insert_CALMODMODEL("-1600, -16013", connection, transaction)
			Insert_CALMODMODEL("-1600, -16014", connection, transaction)
			Insert_CALMODMODEL("-1600, -16015", connection, transaction)
			Insert_CALMODMODEL("-1600, -16016", connection, transaction)
			Insert_CALMODMODEL("-1600, -16017", connection, transaction)
			Insert_CALMODMODEL("-1600, -16018", connection, transaction)
			Insert_CALMODMODEL("-1600, -16019", connection, transaction)
			Insert_CALMODMODEL("-1600, -16020", connection, transaction)
			' From here the links point at module model codes -150 to -163, -170 to -183, -920 to
			' -923 and -940 to -943. This method inserts none of them, so they are linked to -1600
			' as they already stand in the database.
			Insert_CALMODMODEL("-1600, -150", connection, transaction)
			Insert_CALMODMODEL("-1600, -151", connection, transaction)
			Insert_CALMODMODEL("-1600, -152", connection, transaction)
			Insert_CALMODMODEL("-1600, -153", connection, transaction)
			Insert_CALMODMODEL("-1600, -154", connection, transaction)
			Insert_CALMODMODEL("-1600, -155", connection, transaction)
			Insert_CALMODMODEL("-1600, -156", connection, transaction)
			Insert_CALMODMODEL("-1600, -157", connection, transaction)
			Insert_CALMODMODEL("-1600, -158", connection, transaction)
			Insert_CALMODMODEL("-1600, -159", connection, transaction)
			Insert_CALMODMODEL("-1600, -160", connection, transaction)
			Insert_CALMODMODEL("-1600, -161", connection, transaction)
			Insert_CALMODMODEL("-1600, -162", connection, transaction)
			Insert_CALMODMODEL("-1600, -163", connection, transaction)
			' -170 to -183 form a run of fourteen consecutive codes, like -150 to -163. -163 and
			' -183 are also among the codes whose TEMPCOEFF is set to 0.002 at the end of the
			' method.
			Insert_CALMODMODEL("-1600, -170", connection, transaction)
			Insert_CALMODMODEL("-1600, -171", connection, transaction)
			Insert_CALMODMODEL("-1600, -172", connection, transaction)
			Insert_CALMODMODEL("-1600, -173", connection, transaction)
			Insert_CALMODMODEL("-1600, -174", connection, transaction)
			Insert_CALMODMODEL("-1600, -175", connection, transaction)
			Insert_CALMODMODEL("-1600, -176", connection, transaction)
			Insert_CALMODMODEL("-1600, -177", connection, transaction)
			Insert_CALMODMODEL("-1600, -178", connection, transaction)
			Insert_CALMODMODEL("-1600, -179", connection, transaction)
			Insert_CALMODMODEL("-1600, -180", connection, transaction)
			Insert_CALMODMODEL("-1600, -181", connection, transaction)
			Insert_CALMODMODEL("-1600, -182", connection, transaction)
			Insert_CALMODMODEL("-1600, -183", connection, transaction)
			' The last eight links come in two runs of four. Adding or removing a link here
			' changes no STDRANGE row, because the ranges below are inserted separately with their
			' own module and calibrator codes.
			Insert_CALMODMODEL("-1600, -920", connection, transaction)
			Insert_CALMODMODEL("-1600, -921", connection, transaction)
			Insert_CALMODMODEL("-1600, -922", connection, transaction)
			Insert_CALMODMODEL("-1600, -923", connection, transaction)
			Insert_CALMODMODEL("-1600, -940", connection, transaction)
			Insert_CALMODMODEL("-1600, -941", connection, transaction)
			Insert_CALMODMODEL("-1600, -942", connection, transaction)
			Insert_CALMODMODEL("-1600, -943", connection, transaction)


			'STDRANGE (MC6-Ex)
			StdRangeAdd("-16001, -1600, ?, -1, -1, -30.3, -0.5, -2, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00025, 5, 0.006, 3, 1, 0", "V/-30--0.5/" & stringMeasured, connection, transaction)
			' With the row above, these rows add the ranges of -16001. In each list the first two
			' values are the module model code and -1600, matching pairs linked above, and the
			' second argument is the label. Labels take the form unit/nominal span/direction text,
			' for example V/-0.5-0.5/ followed by the measured text. Here the sixth and seventh
			' values, -0.5 and 0.5, equal the label's bounds, but several neighbouring rows store
			' wider limits.
			StdRangeAdd("-16001, -1600, ?, -1, -1, -0.5, 0.5, -2, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.000005, 6, 0.006, 3, 1, 0", "V/-0.5-0.5/" & stringMeasured, connection, transaction)
			' The stored upper limit 30.3 is 1% above the 30 shown in the label, and the row above
			' stores -30.3 for a label of -30. The -0.5 and 0.5 ends meet the neighbouring row
			' exactly, so the three V rows chain from -30.3 to 30.3 without a gap.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 0.5, 30.3, -2, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00025, 5, 0.006, 3, 1, 0", "V/0.5-30/" & stringMeasured, connection, transaction)
			' The mA limits are -101 and 101 for a label of -100-100, again 1% beyond the nominal
			' span. The eighth value is -3 here, where the V rows carry -2. Each unit in this
			' method keeps one such eighth value throughout: Hz -5, cpm -9, cph -8, ohm -70, mV -1
			' and temperature rows -10.
			StdRangeAdd("-16001, -1600, ?, -1, -1, -101, 101, -3, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.001, 3, 0.01, 2, 1, 0", "mA/-100-100/" & stringMeasured, connection, transaction)
			' Frequency is split into decade-wide rows whose limits chain end to start:
			' 0.0027-0.5, 0.5-5, 5-50, 50-500, 500-5000 and 5000-51000. The twenty-first value
			' grows tenfold per decade, from 0.000002 here to 0.2 in the top row.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 0.0027, 0.5, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.000002, 6, 0.002, 3, 1, 0", "Hz/0.0027-0.5/" & stringMeasured, connection, transaction)
			' Every Hz row keeps the same later pair, 0.002 and 3. Only the limits and the
			' twenty-first value change from row to row.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 0.5, 5, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00002, 5, 0.002, 3, 1, 0", "Hz/0.5-5/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 5, 50, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0002, 4, 0.002, 3, 1, 0", "Hz/5-50/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 50, 500, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.002, 3, 0.002, 3, 1, 0", "Hz/50-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 500, 5000, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, 0.002, 3, 1, 0", "Hz/500-5000/" & stringMeasured, connection, transaction)
			' The upper limit 51000 lies 2% above the 50000 in the label. The top cpm and cph
			' limits below are derived from this 51000, not from 50000.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 5000, 51000, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.2, 1, 0.002, 3, 1, 0", "Hz/5000-50000/" & stringMeasured, connection, transaction)
			' The cpm rows are the Hz rows multiplied by 60, limits and twenty-first value alike:
			' 0.0027 × 60 = 0.162, 0.5 × 60 = 30, and 0.000002 × 60 = 0.00012. The two sets stay
			' consistent only while a change to one is applied to the other.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 0.162, 30, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00012, 5, 0.002, 3, 1, 0", "cpm/0.162-30/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 30, 300, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0012, 4, 0.002, 3, 1, 0", "cpm/30-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 300, 3000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.002, 3, 1, 0", "cpm/300-3000/" & stringMeasured, connection, transaction)
			' The cpm boundaries step by ten like the Hz ones, 30, 300, 3000, 30000 and 300000,
			' each 60 times the Hz boundaries 0.5, 5, 50, 500 and 5000.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 3000, 30000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.12, 2, 0.002, 3, 1, 0", "cpm/3000-30000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 30000, 300000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1.2, 1, 0.002, 3, 1, 0", "cpm/30000-300000/" & stringMeasured, connection, transaction)
			' Top cpm limit: 51000 × 60 = 3060000, which the label rounds to 3000000. The
			' twenty-first value, 12, is 0.2 × 60.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 300000, 3060000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 12, 0, 0.002, 3, 1, 0", "cpm/300000-3000000/" & stringMeasured, connection, transaction)
			' The cph rows scale the Hz rows by 3600: 0.0027 × 3600 = 9.72 and 0.5 × 3600 = 1800,
			' and the twenty-first value 0.0072 is 0.000002 × 3600.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 9.72, 1800, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0072, 4, 0.002, 3, 1, 0", "cph/9.72-1800/" & stringMeasured, connection, transaction)
			' The cph boundaries 1800, 18000, 180000, 1800000 and 18000000 are the Hz boundaries
			' from 0.5 to 5000 times 3600.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 1800, 18000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.072, 3, 0.002, 3, 1, 0", "cph/1800-18000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 18000, 180000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.72, 2, 0.002, 3, 1, 0", "cph/18000-180000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 180000, 1800000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 7.2, 1, 0.002, 3, 1, 0", "cph/180000-1800000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16001, -1600, ?, -1, -1, 1800000, 18000000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 72, 0, 0.002, 3, 1, 0", "cph/1800000-18000000/" & stringMeasured, connection, transaction)
			' The last cph row does not follow the ×3600 rule at its top. 51000 × 3600 would give
			' 183600000, but both the stored limit and the label stop at 99999999. Its
			' twenty-first value, 720, is still 0.2 × 3600.
			StdRangeAdd("-16001, -1600, ?, -1, -1, 18000000, 99999999, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 720, 0, 0.002, 3, 1, 0", "cph/18000000-99999999/" & stringMeasured, connection, transaction)
			' Every -16002 row carries -2 as the fifth value and ends its label with the sourced
			' text. The single V row spans -1.5 to 10.5 and the mA row 0 to 25, each exactly as
			' labelled, without the widening used by the measured rows.
			StdRangeAdd("-16002, -1600, ?, -1, -2, -1.5, 10.5, -2, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0001, 4, 0.007, 3, 1, 0", "V/-1.5-10.5/" & stringSourced, connection, transaction)
			' The figures of the sourced mA row, 0.001, 3, 0.01, 2, equal those of the measured mA
			' row even though the limits differ.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 0, 25, -3, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.001, 3, 0.01, 2, 1, 0", "mA/0-25/" & stringSourced, connection, transaction)
			' Sourced frequency starts and ends lower than measured: 0.0005 Hz here against
			' 0.0027, and a top row ending at 3000 Hz against 51000. The inner rows from 0.5-5 to
			' 50-500 carry the same figures as their measured counterparts.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 0.0005, 0.5, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.000002, 6, 0.002, 3, 1, 0", "Hz/0.0005-0.5/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 0.5, 5, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00002, 5, 0.002, 3, 1, 0", "Hz/0.5-5/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 5, 50, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0002, 4, 0.002, 3, 1, 0", "Hz/5-50/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 50, 500, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.002, 3, 0.002, 3, 1, 0", "Hz/50-500/" & stringSourced, connection, transaction)
			' 500-3000 is the last sourced Hz row, and its 3000 sets the cpm and cph maxima below.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 500, 3000, -5, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, 0.002, 3, 1, 0", "Hz/500-3000/" & stringSourced, connection, transaction)
			' 0.0005 × 60 = 0.03 gives the sourced cpm floor, in the same way 0.162 came from
			' 0.0027 on the measured side.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 0.03, 30, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.00012, 5, 0.002, 3, 1, 0", "cpm/0.03-30/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 30, 300, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0012, 4, 0.002, 3, 1, 0", "cpm/30-300/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 300, 3000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.002, 3, 1, 0", "cpm/300-3000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 3000, 30000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.12, 2, 0.002, 3, 1, 0", "cpm/3000-30000/" & stringSourced, connection, transaction)
			' 3000 × 60 = 180000, so the top sourced cpm row ends there rather than at the decade
			' boundary 300000. Its twenty-first value, 1.2, equals that of the measured
			' 30000-300000 row.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 30000, 180000, -9, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1.2, 1, 0.002, 3, 1, 0", "cpm/30000-180000/" & stringSourced, connection, transaction)
			' Sourced cph floor: 0.0005 × 3600 = 1.8, with 0.0072 again equal to 0.000002 × 3600.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 1.8, 1800, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0072, 4, 0.002, 3, 1, 0", "cph/1.8-1800/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 1800, 18000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.072, 3, 0.002, 3, 1, 0", "cph/1800-18000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 18000, 180000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.72, 2, 0.002, 3, 1, 0", "cph/18000-180000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16002, -1600, ?, -1, -2, 180000, 1800000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 7.2, 1, 0.002, 3, 1, 0", "cph/180000-1800000/" & stringSourced, connection, transaction)
			' 3000 × 3600 = 10800000 gives the last sourced cph limit, which the label repeats
			' exactly. The product is below 99999999, so nothing is capped here.
			StdRangeAdd("-16002, -1600, ?, -1, -2, 1800000, 10800000, -8, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 72, 0, 0.002, 3, 1, 0", "cph/1800000-10800000/" & stringSourced, connection, transaction)
			' The resistance rows of -16003 come first. The lower limit -1 lies below the label's
			' 0. The 4-wire rows run 0-100, 100-110, 110-150, 150-300, 300-400 and 400-4040, each
			' boundary meeting the next row's start.
			StdRangeAdd("-16003, -1600, ?, -1, -1, -1, 100, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.006, 3, NULL, NULL, 1, 0", "ohm/" & string4Wires & "/0-100/" & stringMeasured, connection, transaction)
			' This row and the next three have NULL for the twenty-first and twenty-second values,
			' with only the later pair filled, while the 0-100 row above has the reverse. A range
			' may carry either pair alone, or both, as the 400-4040 row does.
			StdRangeAdd("-16003, -1600, ?, -1, -1, 100, 110, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.006, 3, 1, 0", "ohm/" & string4Wires & "/100-110/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 110, 150, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.007, 3, 1, 0", "ohm/" & string4Wires & "/110-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 150, 300, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.008, 3, 1, 0", "ohm/" & string4Wires & "/150-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 300, 400, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.009, 3, 1, 0", "ohm/" & string4Wires & "/300-400/" & stringMeasured, connection, transaction)
			' 4040 is 1% above the 4000 in the label, the same widening used for V and mA.
			StdRangeAdd("-16003, -1600, ?, -1, -1, 400, 4040, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.015, 3, 1, 0", "ohm/" & string4Wires & "/400-4000/" & stringMeasured, connection, transaction)
			' The 3-wire rows repeat the 4-wire boundaries but fill the twenty-first value with
			' larger numbers: 0.0195 for 0-100 against 0.006, and 0.0135 from 100 to 400, where
			' the 4-wire rows leave it NULL. Where present, the later pair matches the 4-wire
			' rows.
			StdRangeAdd("-16003, -1600, ?, -1, -1, -1, 100, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0195, 4, NULL, NULL, 1, 0", "ohm/" & string3Wires & "/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 100, 110, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.006, 3, 1, 0", "ohm/" & string3Wires & "/100-110/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 110, 150, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.007, 3, 1, 0", "ohm/" & string3Wires & "/110-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 150, 300, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.008, 3, 1, 0", "ohm/" & string3Wires & "/150-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 300, 400, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.009, 3, 1, 0", "ohm/" & string3Wires & "/300-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -1, 400, 4040, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0255, 4, 0.015, 3, 1, 0", "ohm/" & string3Wires & "/400-4000/" & stringMeasured, connection, transaction)
			' Sourced resistance has three rows with NULL in the twelfth place and no wire text.
			' It starts at 0 rather than the -1 of the measured rows, and its top stays at 4000
			' without the 1% widening.
			StdRangeAdd("-16003, -1600, ?, -1, -2, 0, 100, -70, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "ohm/0-100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -2, 100, 400, -70, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, 0.01, 2, 1, 0", "ohm/100-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -1, -2, 400, 4000, -70, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, 0.015, 3, 1, 0", "ohm/400-4000/" & stringSourced, connection, transaction)
			' RTD rows carry -3 as the fourth value, -10 as the eighth and 1 as the tenth. The
			' eleventh value is a sensor code that stays the same for each sensor name in every
			' module and direction: Pt50 (385) -53, Pt100 (385) -6, Pt200 -12, Pt400 -56, Pt500
			' -13, Pt1000 -14, Ni100 -101, Ni120 -11 and Cu10 -15. A new row for an existing
			' sensor keeps that consistency only if it reuses the code.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 270, -10, NULL, 1, -53, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt50 (385)/" & string4Wires & "/-200-270/" & stringMeasured, connection, transaction)
			' Pt50 measured is split at 270. Below the split only the twenty-first value is set,
			' and above it only the later pair, the same NULL split seen in the resistance rows.
			StdRangeAdd("-16003, -1600, ?, -3, -1, 270, 850, -10, NULL, 1, -53, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.012, 3, 1, 0", "Pt50 (385)/" & string4Wires & "/270-850/" & stringMeasured, connection, transaction)
			' Each Pt100 variant, (375), (385), (389), (391), (3926) and (3923), has its own
			' eleventh value: -88, -6, -67, -89, -24 and -70. Each variant has a -200-0 row and an
			' upper row with identical figures apart from that code.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -88, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (375)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			' The later pair 0.012 and 3 is filled in the upper row of every Pt100 variant, while
			' the -200-0 rows leave it NULL.
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -88, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (375)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -6, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (385)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -6, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -67, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (389)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -67, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (389)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -89, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (391)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -89, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (391)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -24, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (3926)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -24, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (3926)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -70, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (3923)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			' Pt100 (3923) is the only Pt100 variant whose upper row ends at 600 rather than 850,
			' and its label says 0-600 to match.
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -70, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (3923)/" & string4Wires & "/0-600/" & stringMeasured, connection, transaction)
			' Pt200 is split into four rows at -80, 0 and 260. Each boundary is the upper limit of
			' one row and the lower limit of the next.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, -80, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt200 (385)/" & string4Wires & "/-200--80/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -80, 0, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt200 (385)/" & string4Wires & "/-80-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 260, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, 0.012, 3, 1, 0", "Pt200 (385)/" & string4Wires & "/0-260/" & stringMeasured, connection, transaction)
			' From 260 upward, the twenty-first value of Pt200 rises to 0.045 and the later pair
			' is 0.02 and 2.
			StdRangeAdd("-16003, -1600, ?, -3, -1, 260, 850, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.02, 2, 1, 0", "Pt200 (385)/" & string4Wires & "/260-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt400 (385)/" & string4Wires & "/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt400 (385)/" & string4Wires & "/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.019, 3, 1, 0", "Pt400 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			' Pt500 measured splits at -120, -50 and 0, and its twenty-first value grows from 0.01
			' through 0.02 to 0.045 across the four rows.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, -120, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-200--120/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -120, -50, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-120--50/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.019, 3, 1, 0", "Pt500 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			' Pt1000 splits at -150, -50 and 0, Pt500 above it at -120, -50 and 0, and Pt400 only
			' at -100 and 0. Every platinum sensor except Pt100 (3923) ends at 850.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, -150, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.008, 3, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-200--150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -150, -50, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-150--50/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.04, 2, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.04, 2, 0.019, 3, 1, 0", "Pt1000 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			' Nickel sensors span less: Ni100 runs from -60 to 180 and Ni120 from -80 to 260, each
			' split at 0.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -60, 0, -10, NULL, 1, -101, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, NULL, NULL, 1, 0", "Ni100 (618)/" & string4Wires & "/-60-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 180, -10, NULL, 1, -101, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.006, 3, 1, 0", "Ni100 (618)/" & string4Wires & "/0-180/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, -80, 0, -10, NULL, 1, -11, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, NULL, NULL, 1, 0", "Ni120 (672)/" & string4Wires & "/-80-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -1, 0, 260, -10, NULL, 1, -11, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.006, 3, 1, 0", "Ni120 (672)/" & string4Wires & "/0-260/" & stringMeasured, connection, transaction)
			' Cu10 (427) is a single row from -200 to 260, with only the twenty-first value, 0.16,
			' set.
			StdRangeAdd("-16003, -1600, ?, -3, -1, -200, 260, -10, NULL, 1, -15, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.16, 2, NULL, NULL, 1, 0", "Cu10 (427)/" & string4Wires & "/-200-260/" & stringMeasured, connection, transaction)
			' Sourced RTD rows have -2 as the fifth value and NULL as the twelfth. Their labels
			' are built from two literals with no wire text, for example 'Pt50 (385)/' &
			' '-200-270/' followed by the sourced text. Sensor codes and boundaries are those of
			' the measured rows; only the figures near the end differ, such as 0.11 here against
			' 0.03.
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 270, -10, NULL, 1, -53, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.11, 2, NULL, NULL, 1, 0", "Pt50 (385)/" & "-200-270/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 270, 850, -10, NULL, 1, -53, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.11, 2, 0.015, 3, 1, 0", "Pt50 (385)/" & "270-850/" & stringSourced, connection, transaction)
			' All sourced Pt100 variants use 0.05 and 2 in both rows and 0.014 as the later pair
			' of the upper row, against 0.015 and 0.012 on the measured side.
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -88, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (375)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -88, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (375)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -6, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (385)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -6, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (385)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -67, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (389)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -67, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (389)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -89, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (391)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -89, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (391)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -24, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (3926)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -24, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (3926)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -70, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt100 (3923)/" & "-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 600, -10, NULL, 1, -70, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.014, 3, 1, 0", "Pt100 (3923)/" & "0-600/" & stringSourced, connection, transaction)
			' Sourced Pt200 keeps the measured split at -80, 0 and 260, with its own twenty-first
			' values running from 0.025 to 0.06.
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, -80, -10, NULL, 1, -12, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.025, 3, NULL, NULL, 1, 0", "Pt200 (385)/" & "-200--80/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -80, 0, -10, NULL, 1, -12, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.035, 3, NULL, NULL, 1, 0", "Pt200 (385)/" & "-80-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 260, -10, NULL, 1, -12, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.04, 2, 0.011, 3, 1, 0", "Pt200 (385)/" & "0-260/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 260, 850, -10, NULL, 1, -12, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.06, 2, 0.02, 2, 1, 0", "Pt200 (385)/" & "260-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, -100, -10, NULL, 1, -56, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt400 (385)/" & "-200--100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -100, 0, -10, NULL, 1, -56, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt400 (385)/" & "-100-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -56, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.019, 3, 1, 0", "Pt400 (385)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, -120, -10, NULL, 1, -13, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt500 (385)/" & "-200--120/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -120, -50, -10, NULL, 1, -13, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.025, 3, NULL, NULL, 1, 0", "Pt500 (385)/" & "-120--50/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -13, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, NULL, NULL, 1, 0", "Pt500 (385)/" & "-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -13, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.05, 2, 0.019, 3, 1, 0", "Pt500 (385)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, -150, -10, NULL, 1, -14, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.011, 3, NULL, NULL, 1, 0", "Pt1000 (385)/" & "-200--150/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -150, -50, -10, NULL, 1, -14, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt1000 (385)/" & "-150--50/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -14, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.043, 3, NULL, NULL, 1, 0", "Pt1000 (385)/" & "-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 850, -10, NULL, 1, -14, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.043, 3, 0.019, 3, 1, 0", "Pt1000 (385)/" & "0-850/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -60, 0, -10, NULL, 1, -101, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.042, 3, NULL, NULL, 1, 0", "Ni100 (618)/" & "-60-0/" & stringSourced, connection, transaction)
			' The later pair of the sourced nickel upper rows, 0-180 and 0-260, is 0.001, not the
			' 0.006 of the measured rows.
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 180, -10, NULL, 1, -101, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.037, 3, 0.001, 3, 1, 0", "Ni100 (618)/" & "0-180/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, -80, 0, -10, NULL, 1, -11, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.042, 3, NULL, NULL, 1, 0", "Ni120 (672)/" & "-80-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16003, -1600, ?, -3, -2, 0, 260, -10, NULL, 1, -11, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.037, 3, 0.001, 3, 1, 0", "Ni120 (672)/" & "0-260/" & stringSourced, connection, transaction)
			' Last -16003 row. Sourced Cu10 uses 0.52 where the measured row uses 0.16.
			StdRangeAdd("-16003, -1600, ?, -3, -2, -200, 260, -10, NULL, 1, -15, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "Cu10 (427)/" & "-200-260/" & stringSourced, connection, transaction)
			' -16004 receives exactly the measured resistance and RTD rows of -16003, with the
			' same boundaries, codes and figures, and no row whose fifth value is -2. A change to
			' a measured -16003 row therefore needs the same change here to keep the two modules
			' alike.
			StdRangeAdd("-16004, -1600, ?, -1, -1, -1, 100, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.006, 3, NULL, NULL, 1, 0", "ohm/" & string4Wires & "/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 100, 110, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.006, 3, 1, 0", "ohm/" & string4Wires & "/100-110/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 110, 150, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.007, 3, 1, 0", "ohm/" & string4Wires & "/110-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 150, 300, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.008, 3, 1, 0", "ohm/" & string4Wires & "/150-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 300, 400, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.009, 3, 1, 0", "ohm/" & string4Wires & "/300-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 400, 4040, -70, NULL, NULL, NULL, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.015, 3, 1, 0", "ohm/" & string4Wires & "/400-4000/" & stringMeasured, connection, transaction)
			' The 3-wire rows of -16004 carry the same 0.0195, 0.0135 and 0.0255 figures as those
			' of -16003.
			StdRangeAdd("-16004, -1600, ?, -1, -1, -1, 100, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0195, 4, NULL, NULL, 1, 0", "ohm/" & string3Wires & "/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 100, 110, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.006, 3, 1, 0", "ohm/" & string3Wires & "/100-110/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 110, 150, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.007, 3, 1, 0", "ohm/" & string3Wires & "/110-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 150, 300, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.008, 3, 1, 0", "ohm/" & string3Wires & "/150-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 300, 400, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0135, 4, 0.009, 3, 1, 0", "ohm/" & string3Wires & "/300-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -1, -1, 400, 4040, -70, NULL, NULL, NULL, 3, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.0255, 4, 0.015, 3, 1, 0", "ohm/" & string3Wires & "/400-4000/" & stringMeasured, connection, transaction)
			' The RTD part of -16004 lists sensors in the same order and with the same sensor
			' codes as -16003.
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 270, -10, NULL, 1, -53, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt50 (385)/" & string4Wires & "/-200-270/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 270, 850, -10, NULL, 1, -53, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.012, 3, 1, 0", "Pt50 (385)/" & string4Wires & "/270-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -88, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (375)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -88, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (375)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -6, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (385)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -6, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -67, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (389)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -67, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (389)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -89, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (391)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -89, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (391)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -24, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (3926)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -24, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (3926)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -70, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, NULL, NULL, 1, 0", "Pt100 (3923)/" & string4Wires & "/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -70, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.015, 3, 0.012, 3, 1, 0", "Pt100 (3923)/" & string4Wires & "/0-600/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, -80, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt200 (385)/" & string4Wires & "/-200--80/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -80, 0, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt200 (385)/" & string4Wires & "/-80-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 260, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, 0.012, 3, 1, 0", "Pt200 (385)/" & string4Wires & "/0-260/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 260, 850, -10, NULL, 1, -12, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.02, 2, 1, 0", "Pt200 (385)/" & string4Wires & "/260-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt400 (385)/" & string4Wires & "/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt400 (385)/" & string4Wires & "/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -56, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.019, 3, 1, 0", "Pt400 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, -120, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.01, 2, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-200--120/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -120, -50, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.02, 2, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-120--50/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, NULL, NULL, 1, 0", "Pt500 (385)/" & string4Wires & "/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -13, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.045, 3, 0.019, 3, 1, 0", "Pt500 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, -150, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.008, 3, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-200--150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -150, -50, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-150--50/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.04, 2, NULL, NULL, 1, 0", "Pt1000 (385)/" & string4Wires & "/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 850, -10, NULL, 1, -14, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.04, 2, 0.019, 3, 1, 0", "Pt1000 (385)/" & string4Wires & "/0-850/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -60, 0, -10, NULL, 1, -101, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, NULL, NULL, 1, 0", "Ni100 (618)/" & string4Wires & "/-60-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 180, -10, NULL, 1, -101, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.006, 3, 1, 0", "Ni100 (618)/" & string4Wires & "/0-180/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, -80, 0, -10, NULL, 1, -11, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, NULL, NULL, 1, 0", "Ni120 (672)/" & string4Wires & "/-80-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16004, -1600, ?, -3, -1, 0, 260, -10, NULL, 1, -11, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.012, 3, 0.006, 3, 1, 0", "Ni120 (672)/" & string4Wires & "/0-260/" & stringMeasured, connection, transaction)
			' Last -16004 row, identical to the measured Cu10 row of -16003.
			StdRangeAdd("-16004, -1600, ?, -3, -1, -200, 260, -10, NULL, 1, -15, 4, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.16, 2, NULL, NULL, 1, 0", "Cu10 (427)/" & string4Wires & "/-200-260/" & stringMeasured, connection, transaction)
			' -16005 starts with mV. The measured row stores -510 to 510 for a -500-500 label, 2%
			' beyond it, while the sourced row below stores -500 to 500 exactly. Both rows carry
			' 0.004, 3, 0.007, 3, figures that the lowest sub-range of several thermocouples
			' repeats.
			StdRangeAdd("-16005, -1600, ?, -1, -1, -510, 510, -1, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 0", "mV/-500-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -1, -2, -500, 500, -1, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 0", "mV/-500-500/" & stringSourced, connection, transaction)
			' Thermocouple rows carry -3 as the fourth value, 1 as the tenth and a per-type code
			' as the eleventh: B -1, R -7, S -8, E -2, J -3, K -4, N -5, T -9, U -19, L -18, C
			' -17, G -87, D -50. Rows whose last value is 1 instead of 0, as here, copy the mV
			' figures 0.004 and 0.007. These are the lowest sub-ranges of B, E, J, K, N, T and G.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 200, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/0-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 200, 500, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 2, 1, NULL, NULL, 1, 0", "B/200-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 500, 800, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.8, 1, NULL, NULL, 1, 0", "B/500-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 800, 1820, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "B/800-1820/" & stringMeasured, connection, transaction)
			' The sourced B rows repeat the measured boundaries and figures one for one; only the
			' fifth value and the label's final text change. Each type in -16005 follows this
			' order: plain measured, plain sourced, RJ_INT measured, RJ_INT sourced.
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 200, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/0-200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 200, 500, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 2, 1, NULL, NULL, 1, 0", "B/200-500/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 500, 800, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.8, 1, NULL, NULL, 1, 0", "B/500-800/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 800, 1820, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "B/800-1820/" & stringSourced, connection, transaction)
			' RJ_INT rows differ from the plain rows in two places. The thirteenth value is -2
			' instead of NULL, and the sixteenth and seventeenth are 15 and 35 instead of -10 and
			' 50. The label also gains an RJ_INT segment after the type letter.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 200, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/RJ_INT/0-200/" & stringMeasured, connection, transaction)
			' The twenty-first value of an RJ_INT row is slightly larger than its plain
			' counterpart: 2.01 against 2 here, and 0.81 against 0.8 and 0.52 against 0.5 in the
			' next two rows, with the following integer moving from 1 to 2.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 200, 500, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 2.01, 2, NULL, NULL, 1, 0", "B/RJ_INT/200-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 500, 800, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.81, 2, NULL, NULL, 1, 0", "B/RJ_INT/500-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 800, 1820, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "B/RJ_INT/800-1820/" & stringMeasured, connection, transaction)
			' RJ_INT sourced B repeats RJ_INT measured B, including the lowest row ending 1, 1
			' with the mV figures.
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 200, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/RJ_INT/0-200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 200, 500, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 2.01, 2, NULL, NULL, 1, 0", "B/RJ_INT/200-500/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 500, 800, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.81, 2, NULL, NULL, 1, 0", "B/RJ_INT/500-800/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 800, 1820, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "B/RJ_INT/800-1820/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "R/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 150, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "R/0-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 150, 400, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "R/150-400/" & stringMeasured, connection, transaction)
			' R's top limit is 1768.1, which the label shortens to 1768. S uses the same 1768.1.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 400, 1768.1, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "R/400-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "R/-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 150, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "R/0-150/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 150, 400, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "R/150-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 400, 1768.1, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "R/400-1768/" & stringSourced, connection, transaction)
			' R with RJ_INT uses 1.01, 0.72, 0.47 and 0.43, against the plain 1, 0.7, 0.45 and
			' 0.4.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "R/RJ_INT/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 150, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "R/RJ_INT/0-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 150, 400, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "R/RJ_INT/150-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 400, 1768.1, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "R/RJ_INT/400-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "R/RJ_INT/-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 150, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "R/RJ_INT/0-150/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 150, 400, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "R/RJ_INT/150-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 400, 1768.1, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "R/RJ_INT/400-1768/" & stringSourced, connection, transaction)
			' S is split at 0, 100 and 300, whereas R is split at 0, 150 and 400.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.9, 1, NULL, NULL, 1, 0", "S/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 100, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "S/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 100, 300, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.55, 2, NULL, NULL, 1, 0", "S/100-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 300, 1768.1, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "S/300-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.9, 1, NULL, NULL, 1, 0", "S/-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 100, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "S/0-100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 100, 300, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.55, 2, NULL, NULL, 1, 0", "S/100-300/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 300, 1768.1, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "S/300-1768/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.91, 2, NULL, NULL, 1, 0", "S/RJ_INT/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 100, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "S/RJ_INT/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 100, 300, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.57, 2, NULL, NULL, 1, 0", "S/RJ_INT/100-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 300, 1768.1, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "S/RJ_INT/300-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -50, 0, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.91, 2, NULL, NULL, 1, 0", "S/RJ_INT/-50-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 100, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "S/RJ_INT/0-100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 100, 300, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.57, 2, NULL, NULL, 1, 0", "S/RJ_INT/100-300/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 300, 1768.1, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "S/RJ_INT/300-1768/" & stringSourced, connection, transaction)
			' E, J and K each begin with a short lowest row, -270 to -200 (or -210 to -200 for J),
			' that uses the copied mV figures and ends in 1, 1.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.06, 2, 1, 0", "E/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.005, 3, 1, 0", "E/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.06, 2, 1, 0", "E/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.005, 3, 1, 0", "E/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			' With RJ_INT, E's twenty-first value rises from 0.07 to 0.17, while the later pairs,
			' 0.06 and 0.005, stay the same.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "E/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "E/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/RJ_INT/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "E/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "E/RJ_INT/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -210, -200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/-210--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.06, 2, 1, 0", "J/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.006, 3, 1, 0", "J/0-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -210, -200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/-210--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.06, 2, 1, 0", "J/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.006, 3, 1, 0", "J/0-1200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -210, -200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/RJ_INT/-210--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "J/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.006, 3, 1, 0", "J/RJ_INT/0-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -210, -200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/RJ_INT/-210--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "J/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.006, 3, 1, 0", "J/RJ_INT/0-1200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "K/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.007, 3, 1, 0", "K/0-1000/" & stringMeasured, connection, transaction)
			' K above 1000 has NULL for the twenty-first value and only the later pair, 0.017. Its
			' RJ_INT counterpart further down fills that value with 0.15.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1000, 1372, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.017, 3, 1, 0", "K/1000-1372/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "K/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.007, 3, 1, 0", "K/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1000, 1372, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.017, 3, 1, 0", "K/1000-1372/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "K/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.007, 3, 1, 0", "K/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1000, 1372, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.017, 3, 1, 0", "K/RJ_INT/1000-1372/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/RJ_INT/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "K/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.007, 3, 1, 0", "K/RJ_INT/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1000, 1372, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.017, 3, 1, 0", "K/RJ_INT/1000-1372/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/-270--200/" & stringMeasured, connection, transaction)
			' N from -200 to -100 has only the later pair, 0.2, and its RJ_INT version fills the
			' twenty-first value with 0.15. N 0-800 is the reverse, with the later pair NULL in
			' every variant.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.2, 1, 1, 0", "N/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, 0.05, 2, 1, 0", "N/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 800, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, NULL, NULL, 1, 0", "N/0-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 800, 1300, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.01, 2, 1, 0", "N/800-1300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, -100, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.2, 1, 1, 0", "N/-200--100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -100, 0, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, 0.05, 2, 1, 0", "N/-100-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 800, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, NULL, NULL, 1, 0", "N/0-800/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 800, 1300, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.01, 2, 1, 0", "N/800-1300/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.2, 1, 1, 0", "N/RJ_INT/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, 0.05, 2, 1, 0", "N/RJ_INT/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 800, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, NULL, NULL, 1, 0", "N/RJ_INT/0-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 800, 1300, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.01, 2, 1, 0", "N/RJ_INT/800-1300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/RJ_INT/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, -100, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.2, 1, 1, 0", "N/RJ_INT/-200--100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -100, 0, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, 0.05, 2, 1, 0", "N/RJ_INT/-100-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 800, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, NULL, NULL, 1, 0", "N/RJ_INT/0-800/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 800, 1300, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.01, 2, 1, 0", "N/RJ_INT/800-1300/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "T/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 400, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "T/0-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "T/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 400, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "T/0-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "T/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 400, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "T/RJ_INT/0-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -270, -200, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/RJ_INT/-270--200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "T/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 400, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "T/RJ_INT/0-400/" & stringSourced, connection, transaction)
			' U and L have no lowest row ending 1, 1. Their rows start at -200 and split only at
			' 0.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.07, 2, 1, 0", "U/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "U/0-600/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.07, 2, 1, 0", "U/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 600, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "U/0-600/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.07, 2, 1, 0", "U/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "U/RJ_INT/0-600/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.07, 2, 1, 0", "U/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 600, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "U/RJ_INT/0-600/" & stringSourced, connection, transaction)
			' L's two rows both use 0.08, and with RJ_INT both become 0.17, while the later pairs
			' 0.04 and 0.005 stay unchanged.
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.04, 2, 1, 0", "L/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 900, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.005, 3, 1, 0", "L/0-900/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.04, 2, 1, 0", "L/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 900, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.005, 3, 1, 0", "L/0-900/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.04, 2, 1, 0", "L/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 900, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "L/RJ_INT/0-900/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, -200, 0, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.04, 2, 1, 0", "L/RJ_INT/-200-0/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 900, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "L/RJ_INT/0-900/" & stringSourced, connection, transaction)
			' C and G run up to 2315.56, which their labels cut to 2315. D also ends at 2315.56,
			' after splits at 140, 1200 and 2100.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "C/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1000, 2315.56, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, 0.027, 3, 1, 0", "C/1000-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "C/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1000, 2315.56, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, 0.027, 3, 1, 0", "C/1000-2315/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "C/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1000, 2315.56, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.027, 3, 1, 0", "C/RJ_INT/1000-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 1000, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "C/RJ_INT/0-1000/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1000, 2315.56, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.027, 3, 1, 0", "C/RJ_INT/1000-2315/" & stringSourced, connection, transaction)
			' G's lowest row runs from 0 to 60. Apart from B's 0-200, it is the only lowest row
			' ending 1, 1 that starts at 0.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 60, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/0-60/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 60, 200, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "G/60-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 200, 400, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "G/200-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 400, 1500, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "G/400-1500/" & stringMeasured, connection, transaction)
			' G 1500-2315 has only the later pair, 0.02. The RJ_INT version fills the twenty-first
			' value with 0.15.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1500, 2315.56, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.02, 2, 1, 0", "G/1500-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 60, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/0-60/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 60, 200, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "G/60-200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 200, 400, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "G/200-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 400, 1500, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "G/400-1500/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1500, 2315.56, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.02, 2, 1, 0", "G/1500-2315/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 60, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/RJ_INT/0-60/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 60, 200, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "G/RJ_INT/60-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 200, 400, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "G/RJ_INT/200-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 400, 1500, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "G/RJ_INT/400-1500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1500, 2315.56, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.02, 2, 1, 0", "G/RJ_INT/1500-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 60, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/RJ_INT/0-60/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 60, 200, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "G/RJ_INT/60-200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 200, 400, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "G/RJ_INT/200-400/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 400, 1500, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "G/RJ_INT/400-1500/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1500, 2315.56, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.02, 2, 1, 0", "G/RJ_INT/1500-2315/" & stringSourced, connection, transaction)
			' D uses 0.4 and 0.3 in its two lower rows, leaves the twenty-first value NULL from
			' 1200 to 2100, and rises to 0.65 above 2100.
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 140, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "D/0-140/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 140, 1200, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "D/140-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1200, 2100, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.024, 3, 1, 0", "D/1200-2100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 2100, 2315.56, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.65, 2, NULL, NULL, 1, 0", "D/2100-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 140, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "D/0-140/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 140, 1200, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "D/140-1200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1200, 2100, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.024, 3, 1, 0", "D/1200-2100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 2100, 2315.56, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.65, 2, NULL, NULL, 1, 0", "D/2100-2315/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 0, 140, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "D/RJ_INT/0-140/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 140, 1200, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "D/RJ_INT/140-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 1200, 2100, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.024, 3, 1, 0", "D/RJ_INT/1200-2100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -1, 2100, 2315.56, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.67, 2, NULL, NULL, 1, 0", "D/RJ_INT/2100-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 0, 140, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "D/RJ_INT/0-140/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 140, 1200, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "D/RJ_INT/140-1200/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 1200, 2100, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.024, 3, 1, 0", "D/RJ_INT/1200-2100/" & stringSourced, connection, transaction)
			StdRangeAdd("-16005, -1600, ?, -3, -2, 2100, 2315.56, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.67, 2, NULL, NULL, 1, 0", "D/RJ_INT/2100-2315/" & stringSourced, connection, transaction)
			' -16006 repeats only the measured rows of -16005: the mV row with -510 to 510, then
			' each thermocouple's plain and RJ_INT measured rows in the same type order, with the
			' same codes and figures and no sourced row.
			StdRangeAdd("-16006, -1600, ?, -1, -1, -510, 510, -1, NULL, NULL, NULL, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 0", "mV/-500-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 200, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/0-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 200, 500, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 2, 1, NULL, NULL, 1, 0", "B/200-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 500, 800, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.8, 1, NULL, NULL, 1, 0", "B/500-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 800, 1820, -10, NULL, 1, -1, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "B/800-1820/" & stringMeasured, connection, transaction)
			' RJ_INT B comes right after plain B here, matching the per-type order of -16005 with
			' the sourced groups left out.
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 200, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "B/RJ_INT/0-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 200, 500, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 2.01, 2, NULL, NULL, 1, 0", "B/RJ_INT/200-500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 500, 800, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.81, 2, NULL, NULL, 1, 0", "B/RJ_INT/500-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 800, 1820, -10, NULL, 1, -1, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "B/RJ_INT/800-1820/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "R/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 150, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "R/0-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 150, 400, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "R/150-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 400, 1768.1, -10, NULL, 1, -7, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "R/400-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "R/RJ_INT/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 150, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "R/RJ_INT/0-150/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 150, 400, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "R/RJ_INT/150-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 400, 1768.1, -10, NULL, 1, -7, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "R/RJ_INT/400-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.9, 1, NULL, NULL, 1, 0", "S/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 100, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.7, 1, NULL, NULL, 1, 0", "S/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 100, 300, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.55, 2, NULL, NULL, 1, 0", "S/100-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 300, 1768.1, -10, NULL, 1, -8, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.45, 2, NULL, NULL, 1, 0", "S/300-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -50, 0, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.91, 2, NULL, NULL, 1, 0", "S/RJ_INT/-50-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 100, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.72, 2, NULL, NULL, 1, 0", "S/RJ_INT/0-100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 100, 300, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.57, 2, NULL, NULL, 1, 0", "S/RJ_INT/100-300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 300, 1768.1, -10, NULL, 1, -8, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.47, 2, NULL, NULL, 1, 0", "S/RJ_INT/300-1768/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.06, 2, 1, 0", "E/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -2, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.005, 3, 1, 0", "E/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "E/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "E/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -2, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "E/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -210, -200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/-210--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.06, 2, 1, 0", "J/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1200, -10, NULL, 1, -3, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.006, 3, 1, 0", "J/0-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -210, -200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "J/RJ_INT/-210--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.06, 2, 1, 0", "J/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1200, -10, NULL, 1, -3, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.006, 3, 1, 0", "J/RJ_INT/0-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "K/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.007, 3, 1, 0", "K/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1000, 1372, -10, NULL, 1, -4, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.017, 3, 1, 0", "K/1000-1372/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "K/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "K/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.007, 3, 1, 0", "K/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1000, 1372, -10, NULL, 1, -4, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.017, 3, 1, 0", "K/RJ_INT/1000-1372/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.2, 1, 1, 0", "N/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, 0.05, 2, 1, 0", "N/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 800, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.15, 2, NULL, NULL, 1, 0", "N/0-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 800, 1300, -10, NULL, 1, -5, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.07, 2, 0.01, 2, 1, 0", "N/800-1300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "N/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, -100, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.2, 1, 1, 0", "N/RJ_INT/-200--100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -100, 0, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, 0.05, 2, 1, 0", "N/RJ_INT/-100-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 800, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.21, 2, NULL, NULL, 1, 0", "N/RJ_INT/0-800/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 800, 1300, -10, NULL, 1, -5, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.01, 2, 1, 0", "N/RJ_INT/800-1300/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.1, 1, 1, 0", "T/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 400, -10, NULL, 1, -9, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "T/0-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -270, -200, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "T/RJ_INT/-270--200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.1, 1, 1, 0", "T/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 400, -10, NULL, 1, -9, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "T/RJ_INT/0-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, 0.07, 2, 1, 0", "U/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -19, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.1, 1, NULL, NULL, 1, 0", "U/0-600/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, 0.07, 2, 1, 0", "U/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 600, -10, NULL, 1, -19, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.18, 2, NULL, NULL, 1, 0", "U/RJ_INT/0-600/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.04, 2, 1, 0", "L/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 900, -10, NULL, 1, -18, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.08, 2, 0.005, 3, 1, 0", "L/0-900/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, -200, 0, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.04, 2, 1, 0", "L/RJ_INT/-200-0/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 900, -10, NULL, 1, -18, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.17, 2, 0.005, 3, 1, 0", "L/RJ_INT/0-900/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "C/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1000, 2315.56, -10, NULL, 1, -17, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.03, 2, 0.027, 3, 1, 0", "C/1000-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 1000, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "C/RJ_INT/0-1000/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1000, 2315.56, -10, NULL, 1, -17, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.027, 3, 1, 0", "C/RJ_INT/1000-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 60, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/0-60/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 60, 200, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 1, 1, NULL, NULL, 1, 0", "G/60-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 200, 400, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.5, 1, NULL, NULL, 1, 0", "G/200-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 400, 1500, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "G/400-1500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1500, 2315.56, -10, NULL, 1, -87, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.02, 2, 1, 0", "G/1500-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 60, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.004, 3, 0.007, 3, 1, 1", "G/RJ_INT/0-60/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 60, 200, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 1.01, 2, NULL, NULL, 1, 0", "G/RJ_INT/60-200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 200, 400, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.52, 2, NULL, NULL, 1, 0", "G/RJ_INT/200-400/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 400, 1500, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "G/RJ_INT/400-1500/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1500, 2315.56, -10, NULL, 1, -87, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.02, 2, 1, 0", "G/RJ_INT/1500-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 140, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.4, 1, NULL, NULL, 1, 0", "D/0-140/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 140, 1200, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.3, 1, NULL, NULL, 1, 0", "D/140-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1200, 2100, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, NULL, NULL, 0.024, 3, 1, 0", "D/1200-2100/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 2100, 2315.56, -10, NULL, 1, -50, NULL, NULL, -10, 50, -10, 50, NULL, NULL, -10, 0.65, 2, NULL, NULL, 1, 0", "D/2100-2315/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 0, 140, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.43, 2, NULL, NULL, 1, 0", "D/RJ_INT/0-140/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 140, 1200, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.34, 2, NULL, NULL, 1, 0", "D/RJ_INT/140-1200/" & stringMeasured, connection, transaction)
			StdRangeAdd("-16006, -1600, ?, -3, -1, 1200, 2100, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.15, 2, 0.024, 3, 1, 0", "D/RJ_INT/1200-2100/" & stringMeasured, connection, transaction)
			' Last -16006 row, identical to the measured RJ_INT D row of -16005 above 2100.
			StdRangeAdd("-16006, -1600, ?, -3, -1, 2100, 2315.56, -10, NULL, 1, -50, NULL, -2, -10, 50, 15, 35, NULL, NULL, -10, 0.67, 2, NULL, NULL, 1, 0", "D/RJ_INT/2100-2315/" & stringMeasured, connection, transaction)

			'RANGE (MC6-Ex)
			StdRangeAdd("-16010, -1600, ?, -2, -1, 70, 120, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.05, 2, NULL, NULL, 1, 0", "PB-Ex/abs", connection, transaction)
			' Pressure ranges, starting with the -16010 row above, carry -2 as the fourth value
			' and -21 as the eighth. The ninth value is 4 for labels ending abs, 1 for g and 2 for
			' d. The sixteenth and seventeenth values are 15 and 35, and the eighteenth is 0.001
			' for every pressure module except -16011, whose rows hold 0.002 there.
			StdRangeAdd("-16011, -1600, ?, -2, -1, -1, 1, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.002, 3, -10, 0.001, 3, 0.1, 1, 1, 0", "P10mD-Ex/g", connection, transaction)
			' -16011 has g and d rows with the same -1 to 1 limits and figures; only the ninth
			' value and the label ending differ.
			StdRangeAdd("-16011, -1600, ?, -2, -1, -1, 1, -21, 2, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.002, 3, -10, 0.001, 3, 0.1, 1, 1, 0", "P10mD-Ex/d", connection, transaction)
			' Where a module has both abs and g rows, the abs limits are the g limits plus 100:
			' -1..1 becomes 99..101 here, and -100..100 becomes 0..200 for -16014. The abs row's
			' twenty-first value is the g value plus 0.05, so 0.001 + 0.05 = 0.051 here, and the
			' abs-only -16010 row holds 0.05 itself.
			StdRangeAdd("-16011, -1600, ?, -2, -1, 99, 101, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.002, 3, -10, 0.051, 3, 0.1, 1, 1, 0", "P10mD-Ex/abs", connection, transaction)
			' From -16012 on, each module lists its abs row first and its g row second.
			StdRangeAdd("-16012, -1600, ?, -2, -1, 100, 110, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.0525, 4, 0.025, 3, 1, 0", "P100m-Ex/abs", connection, transaction)
			' The later pair for -16012 and every pressure module after it is 0.025 and 3, against
			' 0.1 and 1 for -16011.
			StdRangeAdd("-16012, -1600, ?, -2, -1, 0, 10, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.0025, 4, 0.025, 3, 1, 0", "P100m-Ex/g", connection, transaction)
			StdRangeAdd("-16013, -1600, ?, -2, -1, 60, 140, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.058, 3, 0.025, 3, 1, 0", "P400mC-Ex/abs", connection, transaction)
			StdRangeAdd("-16013, -1600, ?, -2, -1, -40, 40, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.008, 3, 0.025, 3, 1, 0", "P400mC-Ex/g", connection, transaction)
			StdRangeAdd("-16014, -1600, ?, -2, -1, 0, 200, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.065, 3, 0.025, 3, 1, 0", "P1C-Ex/abs", connection, transaction)
			StdRangeAdd("-16014, -1600, ?, -2, -1, -100, 100, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.015, 3, 0.025, 3, 1, 0", "P1C-Ex/g", connection, transaction)
			' -16015 to -16020 share the later pair and the eighteenth value, so only their limits
			' and twenty-first values tell them apart.
			StdRangeAdd("-16015, -1600, ?, -2, -1, 0, 300, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.07, 2, 0.025, 3, 1, 0", "P2C-Ex/abs", connection, transaction)
			StdRangeAdd("-16015, -1600, ?, -2, -1, -100, 200, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.02, 2, 0.025, 3, 1, 0", "P2C-Ex/g", connection, transaction)
			StdRangeAdd("-16016, -1600, ?, -2, -1, 0, 700, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.11, 2, 0.025, 3, 1, 0", "P6C-Ex/abs", connection, transaction)
			StdRangeAdd("-16016, -1600, ?, -2, -1, -100, 600, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.06, 2, 0.025, 3, 1, 0", "P6C-Ex/g", connection, transaction)
			StdRangeAdd("-16017, -1600, ?, -2, -1, 0, 2100, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.25, 2, 0.025, 3, 1, 0", "P20C-Ex/abs", connection, transaction)
			' -16017: g runs from -100 to 2000 and abs from 0 to 2100. The twenty-first values,
			' 0.2 and 0.25, differ by the usual 0.05.
			StdRangeAdd("-16017, -1600, ?, -2, -1, -100, 2000, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.2, 1, 0.025, 3, 1, 0", "P20C-Ex/g", connection, transaction)
			' From -16018 up, the g rows start at 0 instead of -100, so the abs rows start at 100:
			' g 0..6000 against abs 100..6100 here.
			StdRangeAdd("-16018, -1600, ?, -2, -1, 100, 6100, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.65, 2, 0.025, 3, 1, 0", "P60-Ex/abs", connection, transaction)
			StdRangeAdd("-16018, -1600, ?, -2, -1, 0, 6000, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 0.6, 1, 0.025, 3, 1, 0", "P60-Ex/g", connection, transaction)
			StdRangeAdd("-16019, -1600, ?, -2, -1, 100, 10100, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 1.05, 2, 0.025, 3, 1, 0", "P100-Ex/abs", connection, transaction)
			' The g row of -16019 stores 1 followed by 0 in the twenty-first and twenty-second
			' places, and its abs row above holds 1.05, keeping the 0.05 offset.
			StdRangeAdd("-16019, -1600, ?, -2, -1, 0, 10000, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 1, 0, 0.025, 3, 1, 0", "P100-Ex/g", connection, transaction)
			StdRangeAdd("-16020, -1600, ?, -2, -1, 100, 16100, -21, 4, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 1.65, 2, 0.025, 3, 1, 0", "P160-Ex/abs", connection, transaction)
			' Last pressure row: -16020 g, 0..16000 with 1.6, paired with abs 100..16100 with 1.65
			' above.
			StdRangeAdd("-16020, -1600, ?, -2, -1, 0, 16000, -21, 1, NULL, NULL, NULL, NULL, -10, 50, 15, 35, 0.001, 3, -10, 1.6, 1, 0.025, 3, 1, 0", "P160-Ex/g", connection, transaction)

			'STDRANGE (ISC CALMODEL -1400)
			ExecuteConversionSentence("DELETE STDRANGE WHERE MODULEMODELCODE = -14001 AND CALIBRATORMODELCODE = -1400 AND DIOMCODE = -1 AND RANGEUNITCODE = -2", connection, transaction)
			' Together with the DELETE above, removes the ranges of calibrator -1400 for module
			' model -14001 that have DIOMCODE -1 and RANGEUNITCODE -2 or -3, however many match,
			' including none. The three rows added next use -14001, -1400 and a fifth value of -1,
			' with an eighth value of -2 for the V rows and -3 for the mA row. The deletes must
			' therefore stay before them.
			ExecuteConversionSentence("DELETE STDRANGE WHERE MODULEMODELCODE = -14001 AND CALIBRATORMODELCODE = -1400 AND DIOMCODE = -1 AND RANGEUNITCODE = -3", connection, transaction)
			' New V rows for -1400 run from -1.01 to 1 and from 1 to 60.6, labelled -1-1 and 1-60,
			' with the outer ends widened by 1%. Their fifteenth and seventeenth values are 45
			' where the plain -1600 rows have 50, and their figures match the -0.5..0.5 and outer
			' V rows of -16001.
			StdRangeAdd("-14001, -1400, ?, -1, -1, -1.01, 1, -2, NULL, NULL, NULL, NULL, NULL, -10, 45, -10, 45, NULL, NULL, -10, 0.000005, 6, 0.006, 3, 1, 0", "V/-1-1/" & stringMeasured, connection, transaction)
			StdRangeAdd("-14001, -1400, ?, -1, -1, 1, 60.6, -2, NULL, NULL, NULL, NULL, NULL, -10, 45, -10, 45, NULL, NULL, -10, 0.00025, 5, 0.006, 3, 1, 0", "V/1-60/" & stringMeasured, connection, transaction)
			' The mA row runs from -101 to 101 for a -100-100 label, with the same twenty-first
			' value and later pair, 0.001 and 0.01, as the mA row of -16001.
			StdRangeAdd("-14001, -1400, ?, -1, -1, -101, 101, -3, NULL, NULL, NULL, NULL, NULL, -10, 45, -10, 45, NULL, NULL, -10, 0.001, 3, 0.01, 2, 1, 0", "mA/-100-100/" & stringMeasured, connection, transaction)

			'Per evitar limitacions en la utilització de l'Updater de la B.D. convertim el rang de temperatura Min=0, Max=45 que pugueni ser restrictius amb els nous rangs de temperatura 
			'del calibrador  internament utilitzarem el tartge MinOpTemp = -10 MaxOpTemp=50
			ExecuteConversionSentence("UPDATE STDRANGE SET MINREFTEMP = -10 WHERE CALIBRATORMODELCODE = -1400 AND MINREFTEMP = 0 AND MAXREFTEMP = 45", connection, transaction)
			' Runs after the inserts above, so it reaches both older -1400 rows and newly added
			' ones that match. The first UPDATE changes MINREFTEMP only on rows holding exactly 0
			' and 45: a 0..45 row becomes -10..45, while a 5..45 row is left alone. This one sets
			' MAXOPTEMP to 50 only where QUANTITYCODE is -2 and MINOPTEMP and MAXOPTEMP are -10
			' and 45, so a row with QUANTITYCODE -1 keeps 45.
			ExecuteConversionSentence("UPDATE STDRANGE SET MAXOPTEMP = 50 WHERE CALIBRATORMODELCODE = -1400 AND QUANTITYCODE = -2 AND MINOPTEMP = -10 AND MAXOPTEMP = 45", connection, transaction)

			' Sets TEMPCOEFF to 0.002 for seven module models, filtering on MODULEMODELCODE alone,
			' so their rows change whatever calibrator model they belong to. -163 and -183 were
			' linked to -1600 above, and the -16011 rows just added are included, while the other
			' new pressure modules are not in the list.
			ExecuteConversionSentence("UPDATE STDRANGE SET TEMPCOEFF = 0.002 WHERE MODULEMODELCODE IN (-163, -183, -522, -722, -822, -14011, -16011)", connection, transaction)

			' Reached only if every call above returned without throwing; after a failure the last
			' report stays at 92.
			_updateProgressBar.Invoke(100)

		Catch ex As Exception

			' A bare Throw rethrows the caught exception with its original stack trace. This
			' method neither commits nor rolls back, so after a failure the caller's transaction
			' holds whatever statements ran before it, and the caller decides what happens to
			' them.
			Throw

		End Try

	End Sub

#End Region

End Class
