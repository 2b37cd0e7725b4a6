' Gathers the calibration references used for a certificate's input or output side and returns
' them as 17 report strings. It starts from one repeat code and expands it into the list of repeat
' codes the first command returns. It expands each of those into its test points, and reads each
' test point's calibrator and measurement-module rows. Each row feeds per-test-point lists. After
' each test point, those lists are folded into running strings that persist across all repeat
' codes and test points. Every reader is closed before the next command runs on the shared
' connection. Earlier lists are therefore buffered before the nested queries start.
Option Strict Off
Option Explicit On

Imports ValleRo
Imports CytaTor
Imports ValtaRa

Partial Public Class ReportServices
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Returns an ArrayList of strings whose meaning depends only on position. Calibrator fields
	''' come first, then module fields, and the two interval strings come last. If the first query
	''' yields no repeat codes, all 17 strings are returned as "".
	''' </summary>
	Private Function GetRegularReferencesForCertificateVariables(ByVal repeatCode As Integer, ByVal isInputPoint As Boolean, ByVal dataConnection As IDataConnection) As ArrayList

		Dim sColumnName As String = ""
		' The "I" or "O" prefix picks which document-link XML column GetDocumentLinks reads. For
		' example, "I" gives "ICAL_DOCUMENTLINKXML".
		If isInputPoint Then
			sColumnName = "I"
		Else
			sColumnName = "O"
		End If

		Dim rreturnValue As New ArrayList
		Dim rdr As System.Data.IDataReader
		Dim sAll_Calibrators As String = ""
		Dim sAll_Assetnumbers As String = ""
		Dim sCAL_Calibration_Dates As String = ""
		Dim sCAL_Next_Calibration_Dates As String = ""
		Dim sDocument_Link As String = ""
		Dim sAll_Manufacturers As String = ""
		Dim sCAL_All_DocumentLinks As String = ""
		Dim sCAL_Calibration_Intervals As String = ""
		Dim sAll_Measurement_Modules As String = ""
		Dim sMOD_Assetnumbers As String = ""
		Dim sMOD_Calibration_Dates As String = ""
		Dim sMOD_Next_Calibration_Dates As String = ""
		Dim sMOD_Document_Link As String = ""
		Dim sAll_Laboratories As String = ""
		Dim sAll_Manufacturers_MODULE As String = ""
		Dim sMOD_All_DocumentLinks As String = ""
		Dim sMOD_Calibration_Intervals As String = ""

		' Expands the given code into the set of repeat codes to report on. Rows with a null
		' REPEATCODE are ignored.
		Me.cmdGetAllRepeatCodesByRepeatCode.Connection = dataConnection.DbConnection
		Me.cmdGetAllRepeatCodesByRepeatCode.Parameters.Item("CODE").Value = repeatCode
		rdr = Me.cmdGetAllRepeatCodesByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)

		Dim alAll_repeatCodes As New ArrayList
		While rdr.Read()
			If Not IsDBNull(rdr("REPEATCODE")) Then
				alAll_repeatCodes.Add(CInt(rdr("REPEATCODE")))
			End If
		End While
		rdr.Close()

		' The codes were copied into a list and the reader closed first, because each iteration
		' below opens further readers on the same connection.
		Dim enumAll_repeatCodes As System.Collections.IEnumerator = alAll_repeatCodes.GetEnumerator

		While enumAll_repeatCodes.MoveNext
			' The parameter is overwritten here, so the caller's original repeat code is no longer
			' available inside the loop.
			repeatCode = CInt(enumAll_repeatCodes.Current)
			Me.cmdGetTestPointCodes.Connection = dataConnection.DbConnection
			Me.cmdGetTestPointCodes.Parameters.Item("REPEATCODE").Value = repeatCode
			rdr = Me.cmdGetTestPointCodes.ExecuteReader(CommandBehavior.SingleResult)

			' Test-point codes are buffered for the same reason as the repeat codes: the reader
			' must be closed before the per-test-point query runs.
			Dim alAllTestPointsForThisRepeatCode As New ArrayList
			While rdr.Read()
				If Not IsDBNull(rdr("CODE")) Then
					alAllTestPointsForThisRepeatCode.Add(CInt(rdr("CODE")))
				End If
			End While
			rdr.Close()

			Dim enumAllTestPointsForThisRepeatCode As System.Collections.IEnumerator = alAllTestPointsForThisRepeatCode.GetEnumerator
			While enumAllTestPointsForThisRepeatCode.MoveNext
				Dim testPointcode As Integer = CInt(enumAllTestPointsForThisRepeatCode.Current)

				' The input/output flag is sent as 1 or 0, so the same command returns either the
				' input-side or the output-side references.
				With Me.cmdGetRegularReferencesByCode
					.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
					.Parameters.Item("CODE").Value = testPointcode

					If isInputPoint Then
						.Parameters.Item("ISINPUTPOINT").Value = 1      'true
					Else
						.Parameters.Item("ISINPUTPOINT").Value = 0      'false
					End If

					rdr = .ExecuteReader(CommandBehavior.SingleResult)
				End With

				' These lists are rebuilt for every test point. Only the running strings declared
				' at the top carry values from one test point to the next.
				Dim alCAL_CALIBRATOR_MODEL_SERNO As New ArrayList
				Dim alCAL_Assetnumbers As New ArrayList
				Dim alCAL_Calibration_Dates As New ArrayList
				Dim alCAL_NEXT_CALIBRATION_DATES As New ArrayList
				Dim alCAL_DOCUMENTLINK_DESCRIPTIONS As New ArrayList
				Dim alCAL_MANUFACTURERS As New ArrayList
				Dim alCAL_All_DocumentLinks As New ArrayList
				Dim alCAL_CALIBRATORCODE As New ArrayList
				Dim alCAL_CALIBRATION_INTERVALS As New ArrayList

				Dim alMOD_CALIBRATOR_MODEL_SERNO As New ArrayList
				Dim alMOD_Assetnumbers As New ArrayList
				Dim alMOD_Calibration_Dates As New ArrayList
				Dim alMOD_NEXT_CALIBRATION_DATES As New ArrayList
				Dim alMOD_DOCUMENTLINK_DESCRIPTIONS As New ArrayList
				Dim alMOD_CALLABORATORY As New ArrayList
				Dim alMOD_MANUFACTURERS As New ArrayList
				Dim alMOD_All_DocumentLinks As New ArrayList
				Dim alMOD_CALMODULECODE As New ArrayList
				Dim alMOD_CALIBRATION_INTERVALS As New ArrayList

				While rdr.Read

					'GET ALL CALIBRATORS ASSOCIATED WITH THIS TEST POINT
					If Not IsDBNull(rdr("CALIBRATORCODE")) Then
						' Keeps each calibrator code once per test point, in first-seen order. For
						' example, rows with codes 5, 7, 5 give [5, 7].
						If alCAL_CALIBRATORCODE.Count > 0 Then
							Dim bAlreadyExists As Boolean = False
							For Each arrayItem As Integer In alCAL_CALIBRATORCODE
								If arrayItem = CInt(rdr("CALIBRATORCODE")) Then
									bAlreadyExists = True
									Exit For
								End If
							Next
							If bAlreadyExists = False Then
								alCAL_CALIBRATORCODE.Add(rdr("CALIBRATORCODE"))
							End If
						Else
							alCAL_CALIBRATORCODE.Add(rdr("CALIBRATORCODE"))
						End If
					End If

					'GET ALL CALMODULES ASSOCIATED WITH THIS TEST POINT
					If Not IsDBNull(rdr("CALMODULECODE")) Then
						If alMOD_CALMODULECODE.Count > 0 Then
							Dim bAlreadyExists As Boolean = False
							For Each arrayItem As Integer In alMOD_CALMODULECODE
								If arrayItem = CInt(rdr("CALMODULECODE")) Then
									bAlreadyExists = True
									Exit For
								End If
							Next
							If bAlreadyExists = False Then
								alMOD_CALMODULECODE.Add(rdr("CALMODULECODE"))
							End If
						Else
							alMOD_CALMODULECODE.Add(rdr("CALMODULECODE"))
						End If
					End If

					' The label joins model and serial number with " : ", or uses whichever one is
					' present. For example, "X200" and "1234" give "X200 : 1234". When both are
					' null the label stays empty and no dates are recorded for the row.
					Dim calibrator_model_serno As String = ""
					If Not IsDBNull(rdr("CAL_MODEL")) AndAlso Not IsDBNull(rdr("CAL_SERNO")) Then
						calibrator_model_serno = rdr("CAL_MODEL").ToString() & " : " & rdr("CAL_SERNO").ToString()
					ElseIf Not IsDBNull(rdr("CAL_MODEL")) AndAlso IsDBNull(rdr("CAL_SERNO")) Then
						calibrator_model_serno = rdr("CAL_MODEL").ToString()
					ElseIf IsDBNull(rdr("CAL_MODEL")) AndAlso Not IsDBNull(rdr("CAL_SERNO")) Then
						calibrator_model_serno = rdr("CAL_SERNO").ToString()
					End If

					' Dates and the interval are added only when a new label is added. With
					' _bShowAllReferenceDates on, a missing value adds "N/A" instead. This keeps
					' one entry per label in each list, so the nth date belongs to the nth
					' calibrator. With the flag off, missing values are skipped and positions can
					' shift.
					If calibrator_model_serno.Length > 0 Then
						If Not alCAL_CALIBRATOR_MODEL_SERNO.Contains(calibrator_model_serno) Then
							' A calibrator already listed for an earlier test point is skipped,
							' together with its dates and interval. Whole labels between "; "
							' separators are compared, so "M1" after "M1 : 42" is still listed.
							If InStr("; " & sAll_Calibrators & "; ", "; " & calibrator_model_serno & "; ") = 0 Then

								alCAL_CALIBRATOR_MODEL_SERNO.Add(calibrator_model_serno)

								'THESE CAL ITEMS BELONG TO THE CALIBRATOR
								If Not IsDBNull(rdr("CAL_CALDATE")) AndAlso IsDate(rdr("CAL_CALDATE")) Then
									alCAL_Calibration_Dates.Add(CDate(rdr("CAL_CALDATE")).ToShortDateString)
								Else
									If Me._bShowAllReferenceDates Then
										alCAL_Calibration_Dates.Add("N/A")
									End If
								End If
								If Not IsDBNull(rdr("CAL_DUEDATE")) AndAlso IsDate(rdr("CAL_DUEDATE")) Then
									alCAL_NEXT_CALIBRATION_DATES.Add(CDate(rdr("CAL_DUEDATE")).ToShortDateString)
								Else
									If Me._bShowAllReferenceDates Then
										alCAL_NEXT_CALIBRATION_DATES.Add("N/A")
									End If
								End If
								If Not IsDBNull(rdr("CAL_INTERVAL")) AndAlso Not IsDBNull(rdr("CAL_INTERVALUNIT")) Then
									alCAL_CALIBRATION_INTERVALS.Add(rdr("CAL_INTERVAL").ToString() & " " & rdr("CAL_INTERVALUNIT").ToString())
								Else
									If Me._bShowAllReferenceDates Then
										alCAL_CALIBRATION_INTERVALS.Add("N/A")
									End If
								End If
							End If
						End If
					End If

					' Asset numbers, trace documents and manufacturers are taken from every row,
					' not only rows with a new label. These lists are therefore not aligned with
					' the calibrator labels.
					If Not IsDBNull(rdr("CAL_ASSETNUMBER")) Then
						alCAL_Assetnumbers.Add(rdr("CAL_ASSETNUMBER").ToString())
					End If
					If Not IsDBNull(rdr("CAL_TRACEDOC")) Then
						alCAL_DOCUMENTLINK_DESCRIPTIONS.Add(rdr("CAL_TRACEDOC").ToString())
					End If
					If Not IsDBNull(rdr("CAL_MANUFACTURER")) Then
						alCAL_MANUFACTURERS.Add(rdr("CAL_MANUFACTURER").ToString())
					End If

					Dim module_model_serno As String = ""
					' Module labels follow the same model/serial rule as calibrator labels.
					If Not IsDBNull(rdr("MOD_MODEL")) AndAlso Not IsDBNull(rdr("MOD_SERNO")) Then
						module_model_serno = rdr("MOD_MODEL").ToString() & " : " & rdr("MOD_SERNO").ToString()
					ElseIf Not IsDBNull(rdr("MOD_MODEL")) AndAlso IsDBNull(rdr("MOD_SERNO")) Then
						module_model_serno = rdr("MOD_MODEL").ToString()
					ElseIf IsDBNull(rdr("MOD_MODEL")) AndAlso Not IsDBNull(rdr("MOD_SERNO")) Then
						module_model_serno = rdr("MOD_SERNO").ToString()
					End If

					If module_model_serno.Length > 0 Then
						If Not alMOD_CALIBRATOR_MODEL_SERNO.Contains(module_model_serno) Then
							' As with calibrators, a module already present in the running string
							' from an earlier test point is skipped. Its dates and interval are
							' skipped with it.
							If InStr("; " & sAll_Measurement_Modules & "; ", "; " & module_model_serno & "; ") = 0 Then

								alMOD_CALIBRATOR_MODEL_SERNO.Add(module_model_serno)

								'THESE CAL ITEMS BELONG TO THE MODULE
								If Not IsDBNull(rdr("MOD_CALDATE")) AndAlso IsDate(rdr("MOD_CALDATE")) Then
									alMOD_Calibration_Dates.Add(CDate(rdr("MOD_CALDATE")).ToShortDateString)
								Else
									If Me._bShowAllReferenceDates Then
										alMOD_Calibration_Dates.Add("N/A")
									End If
								End If

								If Not IsDBNull(rdr("MOD_DUEDATE")) AndAlso IsDate(rdr("MOD_DUEDATE")) Then
									alMOD_NEXT_CALIBRATION_DATES.Add(CDate(rdr("MOD_DUEDATE")).ToShortDateString)
								Else
									If Me._bShowAllReferenceDates Then
										alMOD_NEXT_CALIBRATION_DATES.Add("N/A")
									End If
								End If

								If Not IsDBNull(rdr("MOD_INTERVAL")) AndAlso Not IsDBNull(rdr("MOD_INTERVALUNIT")) Then
									alMOD_CALIBRATION_INTERVALS.Add(rdr("MOD_INTERVAL").ToString() & " " & rdr("MOD_INTERVALUNIT").ToString())
								Else
									If Me._bShowAllReferenceDates Then
										alMOD_CALIBRATION_INTERVALS.Add("N/A")
									End If
								End If
							End If
						End If
					End If

					If Not IsDBNull(rdr("MOD_ASSETNUMBER")) Then
						alMOD_Assetnumbers.Add(rdr("MOD_ASSETNUMBER").ToString())
					End If
					If Not IsDBNull(rdr("MOD_TRACEDOC")) Then
						alMOD_DOCUMENTLINK_DESCRIPTIONS.Add(rdr("MOD_TRACEDOC").ToString())
					End If
					' Laboratories are recorded only for modules. No calibrator column feeds them.
					If Not IsDBNull(rdr("MOD_CALLABORATORY")) Then
						alMOD_CALLABORATORY.Add(rdr("MOD_CALLABORATORY").ToString())
					End If
					If Not IsDBNull(rdr("MOD_MANUFACTURER")) Then
						alMOD_MANUFACTURERS.Add(rdr("MOD_MANUFACTURER").ToString())
					End If

					' This runs inside the row loop for every code collected so far. A code's
					' links can therefore be appended once per later row. The "; " check after the
					' loop keeps only the first copy.
					For Each calibratorCode As Integer In alCAL_CALIBRATORCODE
						alCAL_All_DocumentLinks.AddRange(GetDocumentLinks(calibratorCode, ValtaRa.Constants.ParentTypes.CALIBRATOR, "Calibration.Calibration_Points_in_Colums.Process_Instruments", sColumnName & "CAL_DOCUMENTLINKXML", dataConnection))
					Next

					For Each calibModuleCode As Integer In alMOD_CALMODULECODE
						alMOD_All_DocumentLinks.AddRange(GetDocumentLinks(calibModuleCode, ValtaRa.Constants.ParentTypes.CALMODULE, "Calibration.Calibration_Points_in_Colums.Process_Instruments", sColumnName & "MOD_DOCUMENTLINKXML", dataConnection))
					Next

				End While

				'ALL CALIBRATORS ASSOCIATED WITH ALL CALIBRATED POINTS
				sAll_Calibrators = MakeListFromArray(alCAL_CALIBRATOR_MODEL_SERNO, sAll_Calibrators, Me._bShowAllReferenceDates)

				' Each running string is passed back into MakeListFromArray together with this
				' test point's list, and the result replaces it. This is how values accumulate
				' over all test points. sAll_Calibrators is updated only here, after the rows.
				' That is why the duplicate check on it inside the loop sees only earlier test
				' points.
				sAll_Assetnumbers = MakeListFromArray(alCAL_Assetnumbers, sAll_Assetnumbers)
				sCAL_Calibration_Dates = MakeListFromArray(alCAL_Calibration_Dates, sCAL_Calibration_Dates, Me._bShowAllReferenceDates)
				sCAL_Next_Calibration_Dates = MakeListFromArray(alCAL_NEXT_CALIBRATION_DATES, sCAL_Next_Calibration_Dates, Me._bShowAllReferenceDates)
				sCAL_Calibration_Intervals = MakeListFromArray(alCAL_CALIBRATION_INTERVALS, sCAL_Calibration_Intervals, Me._bShowAllReferenceDates)

				'TRACEDOCS ARE UNIQUE TO THEIR TEST POINTS
				sDocument_Link = MakeListFromArray(alCAL_DOCUMENTLINK_DESCRIPTIONS, sDocument_Link)

				'MANUFACTURERS ARE NOT UNIQUE TO A TEST POINT...A USER CAN ENTER MORE THAN ONE FOR EACH TEST POINT
				sAll_Manufacturers = MakeListFromArray(alCAL_MANUFACTURERS, sAll_Manufacturers)

				' sCAL_All_DocumentLinks is never reset. A link already listed for an earlier test
				' point is not listed again for a later one.
				For Each tempRecObj As BxData.RecordObj In alCAL_All_DocumentLinks
					' Builds a "; "-separated list and skips any value already in it as a whole
					' entry. For example, "A", "B", "A" gives "A; B".
					If InStr("; " & sCAL_All_DocumentLinks & "; ", "; " & tempRecObj.Value.ToString() & "; ") = 0 Then
						If sCAL_All_DocumentLinks.Length > 0 Then
							sCAL_All_DocumentLinks = sCAL_All_DocumentLinks & "; "
						End If
						sCAL_All_DocumentLinks = sCAL_All_DocumentLinks & tempRecObj.Value.ToString()
					End If
				Next

				'MEASUREMENT MODULES ASSOCIATED WITH ALL CALIBRATED POINTS
				sAll_Measurement_Modules = MakeListFromArray(alMOD_CALIBRATOR_MODEL_SERNO, sAll_Measurement_Modules, Me._bShowAllReferenceDates)
				' Module asset numbers, like calibrator asset numbers, are folded without the
				' _bShowAllReferenceDates argument.
				sMOD_Assetnumbers = MakeListFromArray(alMOD_Assetnumbers, sMOD_Assetnumbers)

				'THESE CAL ITEMS BELONG TO THE MODULE
				sMOD_Calibration_Dates = MakeListFromArray(alMOD_Calibration_Dates, sMOD_Calibration_Dates, Me._bShowAllReferenceDates)
				sMOD_Next_Calibration_Dates = MakeListFromArray(alMOD_NEXT_CALIBRATION_DATES, sMOD_Next_Calibration_Dates, Me._bShowAllReferenceDates)
				sMOD_Calibration_Intervals = MakeListFromArray(alMOD_CALIBRATION_INTERVALS, sMOD_Calibration_Intervals, Me._bShowAllReferenceDates)

				' Module trace documents accumulate into their own string, separate from the
				' calibrator trace documents in sDocument_Link.
				sMOD_Document_Link = MakeListFromArray(alMOD_DOCUMENTLINK_DESCRIPTIONS, sMOD_Document_Link)

				' Laboratory and module-manufacturer lists come from every row, like the other
				' per-row fields.
				sAll_Laboratories = MakeListFromArray(alMOD_CALLABORATORY, sAll_Laboratories)
				sAll_Manufacturers_MODULE = MakeListFromArray(alMOD_MANUFACTURERS, sAll_Manufacturers_MODULE)

				' Uses the same whole-entry "; " check as the calibrator links, against a string
				' that also persists across test points.
				For Each tempRecObj As BxData.RecordObj In alMOD_All_DocumentLinks
					If InStr("; " & sMOD_All_DocumentLinks & "; ", "; " & tempRecObj.Value.ToString() & "; ") = 0 Then
						If sMOD_All_DocumentLinks.Length > 0 Then
							sMOD_All_DocumentLinks = sMOD_All_DocumentLinks & "; "
						End If
						sMOD_All_DocumentLinks = sMOD_All_DocumentLinks & tempRecObj.Value.ToString()
					End If
				Next

				' Closing here, at the end of each test point, frees the connection for the next
				' test point's query.
				rdr.Close()
			End While

		End While

		'RETURN THE VARIABLES THAT ARE CALCULATED IN HERE
		rreturnValue.Add(sAll_Calibrators)              'Calibrators
		' The order below is the only way to tell the strings apart. Inserting or moving an entry
		' shifts every later index.
		rreturnValue.Add(sAll_Assetnumbers)             'Calib Asset 
		rreturnValue.Add(sCAL_Calibration_Dates)        'Calibration Dates 
		rreturnValue.Add(sCAL_Next_Calibration_Dates)   'Calibration Due Date
		rreturnValue.Add(sDocument_Link)                'Calibration Document
		rreturnValue.Add(sAll_Manufacturers)            'Calibration Manufacture
		rreturnValue.Add(sCAL_All_DocumentLinks)        'Calibrator Document Links
		rreturnValue.Add(sAll_Measurement_Modules)      'Measurement Modules
		rreturnValue.Add(sMOD_Assetnumbers)             'Module Asset
		rreturnValue.Add(sMOD_Calibration_Dates)        'Module Calibration Dates
		rreturnValue.Add(sMOD_Next_Calibration_Dates)   'Module Calibration Due Date
		rreturnValue.Add(sMOD_Document_Link)            'Module Document
		rreturnValue.Add(sAll_Laboratories)             'Calibration Prüflabor
		rreturnValue.Add(sAll_Manufacturers_MODULE)     'Manufactures of Measurement Modules
		rreturnValue.Add(sMOD_All_DocumentLinks)        'Module Document Links
		' The two interval strings come after the module document links, not beside the other
		' calibrator or module fields, so their indices are 15 and 16.
		rreturnValue.Add(sCAL_Calibration_Intervals)    'Calibration Interval
		rreturnValue.Add(sMOD_Calibration_Intervals)    'Measurement Module Calibration Interval

		Return rreturnValue

	End Function

End Class
