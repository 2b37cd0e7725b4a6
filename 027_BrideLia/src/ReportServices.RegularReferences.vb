' Collects the reference calibrators and calibrator modules assigned to one test point and returns
' them as report field values. A single query yields one row per assignment, and it runs only when
' none of the _bScale, _bSwitch and _bCheckList flags is set. Each column's non-null values go
' into their own list, while distinct calibrator and module codes are gathered for
' GetDocumentLinks lookups. Each list is then joined into one string by MakeListFromArray, and
' document links are joined with "; " separators. Each string is wrapped in a RecordObj whose
' field name carries an "I" or "O" prefix; values stay empty when the query is skipped or fails.
Imports ValleRo.BxData

Partial Public Class ReportServices
	Inherits System.ComponentModel.Component
	Implements ValleRo.IReportServices

	''' <summary>
	''' Gets the record objects for the reference instruments of the specified measurement point.
	''' </summary>
	Public Function GetRegularReferences(ByVal dataConnection As ValleRo.IDataConnection, _
	ByVal testPointCode As Integer, ByVal isInputPoint As Boolean) As ValleRo.BxData.RecordObj() Implements ValleRo.IReportServices.GetRegularReferences

		' This prefix goes in front of every field name passed to GetDocumentLinks and RecordObj.
		' An input point therefore yields fields such as ICAL_MODEL, and an output point yields
		' OCAL_MODEL.
		Dim bIsInput As String = ""
		If isInputPoint Then
			bIsInput = "I"
		Else
			bIsInput = "O"
		End If

		'========================================================
		'	Initialise steuernde Variablen
		'========================================================
		Dim myRecordObjs As New System.Collections.ArrayList
		' This stays Nothing when the query is skipped or ExecuteReader throws. The close step at
		' the end of the method tests for that before closing.
		Dim oReader As IDataReader = Nothing

		' Each calibrator list collects one column across all rows, in row order. A row adds to a
		' list only when that column is not DBNull, so lists of different columns can end up with
		' different lengths.
		Dim oCalibrators As New System.Collections.ArrayList
		Dim oCalModels As New System.Collections.ArrayList
		Dim oCalSerNos As New System.Collections.ArrayList
		Dim oIsNewest As New System.Collections.ArrayList
		Dim oIsActive As New System.Collections.ArrayList
		Dim oIsRemoved As New System.Collections.ArrayList
		Dim oAssetNumber As New System.Collections.ArrayList
		Dim oPurchaseDate As New System.Collections.ArrayList
		Dim oCoverageFactor As New System.Collections.ArrayList
		Dim oCalDate As New System.Collections.ArrayList
		Dim oDueDate As New System.Collections.ArrayList
		Dim oTraceDoc As New System.Collections.ArrayList
		Dim oManufacturer As New System.Collections.ArrayList
		Dim oInterval As New System.Collections.ArrayList
		Dim oIntervalUnit As New System.Collections.ArrayList
		Dim oIntervalUnitCode As New System.Collections.ArrayList
		Dim oCalibHier As New System.Collections.ArrayList
		Dim oCalNote As New System.Collections.ArrayList
		' aLinks receives whatever GetDocumentLinks returns for each calibrator code.
		' iCalibratorCodes holds each calibrator code once, so links are looked up once per
		' instrument rather than once per row.
		Dim aLinks As New System.Collections.ArrayList
		Dim iCalibratorCodes As New System.Collections.ArrayList

		' The module lists mirror the calibrator lists. They add connection string, calibration
		' laboratory and uncertainty columns, but have no coverage factor or hierarchy.
		Dim oModules As New System.Collections.ArrayList
		Dim oModModels As New System.Collections.ArrayList
		Dim oModSerNos As New System.Collections.ArrayList
		Dim oModIsNewest As New System.Collections.ArrayList
		Dim oModIsActive As New System.Collections.ArrayList
		Dim oModIsRemoved As New System.Collections.ArrayList
		Dim oModAssetNumber As New System.Collections.ArrayList
		Dim oModPurchaseDate As New System.Collections.ArrayList
		Dim oModCalDate As New System.Collections.ArrayList
		Dim oModDueDate As New System.Collections.ArrayList
		Dim oModTraceDoc As New System.Collections.ArrayList
		Dim oModCalLaboratory As New System.Collections.ArrayList
		Dim oModConnectionString As New System.Collections.ArrayList
		Dim oModManufacturer As New System.Collections.ArrayList
		Dim oModInterval As New System.Collections.ArrayList
		Dim oModIntervalUnit As New System.Collections.ArrayList
		Dim oModIntervalUnitCode As New System.Collections.ArrayList
		Dim oModNote As New System.Collections.ArrayList
		Dim aModLinks As New System.Collections.ArrayList
		Dim oModUncertainty As New System.Collections.ArrayList
		Dim iModuleCodes As New System.Collections.ArrayList

		' Every joined string starts as "". If the query is skipped, or an exception stops it
		' before the join step, the RecordObjs built below still get a defined empty value.
		Dim sCalibratorStrings As String = "", sCalModels As String = "", sCalSerNos As String = "", bIsNewests As String = "", sCalIsActive As String = "", sCalIsRemoved As String = "", sCalAssetNumber As String = "", sCalPurchaseDate As String = "", sCalCoverageFactor As String = "", sCalCalDate As String = "", sCalDueDate As String = "", sCalTraceDoc As String = "", sCalManufacturer As String = "", sCalInterval As String = "", sCalIntervalUnit As String = "", sCalIntervalUnitCode As String = "", sCalibHier As String = "", sCalNote As String = "", sCalDocumentLink As String = ""
		Dim sMODModulesStr As String = "", sModModels As String = "", sModSerNos As String = "", sModIsNewest As String = "", sModIsActive As String = "", sModIsRemoved As String = "", smodAssetNumber As String = "", sModPurchaseDate As String = "", sModCalDate As String = "", sModDueDate As String = "", sModTraceDoc As String = "", sModCalLaboratory As String = "", sModConnectionString As String = "", sModManufacturer As String = "", sModInterval As String = "", sModIntervalUnit As String = "", sModIntervalUnitCode As String = "", sModNote As String = "", sModDocumentLink As String = "", sModUncertainty As String = ""

		' Any exception raised in this block is caught and discarded, and the method goes on to
		' build the records. All joining happens after the read loop, so a failure while reading
		' or looking up links leaves every field value empty.
		Try
			' Wenn nicht ausgewertet werden kann, die Abfrage nicht starten....:
			If Not _bScale AndAlso Not _bSwitch AndAlso Not _bCheckList Then
				' Cachen des Commands "cmdGetRegularReferencesByCode" :
				cmdGetRegularReferencesByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)

				'========================================================
				'	set the params and run the query against the db
				'========================================================
				CType(cmdGetRegularReferencesByCode.Parameters("CODE"), IDataParameter).Value = testPointCode

				' The same isInputPoint flag that chose the name prefix is sent to the query as 1
				' or 0.
				If isInputPoint Then
					CType(cmdGetRegularReferencesByCode.Parameters("ISINPUTPOINT"), IDataParameter).Value = 1
				Else
					CType(cmdGetRegularReferencesByCode.Parameters("ISINPUTPOINT"), IDataParameter).Value = 0
				End If

				' The reader stays open through the whole loop. It is closed only by the check
				' near the end of the method, after both Try blocks have run.
				oReader = cmdGetRegularReferencesByCode.ExecuteReader(CommandBehavior.SingleResult)

				'========================================================
				' Lesen aus dem Datareader und eventuelle Feller auffangen
				' Einen Punkt können mehrere Instrumente zugewiesen sein.
				'========================================================
				Do While oReader.Read
					' X.0 Liste mit Kalibratorcodes
					If Not IsDBNull(oReader("CALIBRATORCODE")) Then
						' Codes are de-duplicated by a linear scan that compares each stored code
						' with CInt of the current value. For example, rows with calibrator codes
						' 7, 7, 9 leave iCalibratorCodes holding 7 and 9, so GetDocumentLinks runs
						' twice instead of three times.
						If iCalibratorCodes.Count > 0 Then
							Dim itemFound As Boolean = False
							For Each id As Integer In iCalibratorCodes
								If id = CInt(oReader("CALIBRATORCODE")) Then
									itemFound = True
									Exit For
								End If
							Next
							If Not itemFound Then
								iCalibratorCodes.Add(oReader("CALIBRATORCODE"))
							End If
						Else
							iCalibratorCodes.Add(oReader("CALIBRATORCODE"))
						End If
					End If
					' X.1 Liste mit Modulcodes
					If Not IsDBNull(oReader("CALMODULECODE")) Then
						' The same linear de-duplication applies to module codes, so each module's
						' document links are fetched only once.
						If iModuleCodes.Count > 0 Then
							Dim itemFound As Boolean = False
							For Each id As Integer In iModuleCodes
								If id = CInt(oReader("CALMODULECODE")) Then
									itemFound = True
									Exit For
								End If
							Next
							If Not itemFound Then
								iModuleCodes.Add(oReader("CALMODULECODE"))
							End If
						Else
							iModuleCodes.Add(oReader("CALMODULECODE"))
						End If
					End If

					' The display text is "model : serial" when both are present, otherwise
					' whichever one is present. For example, CAL_MODEL "X2" with CAL_SERNO "1001"
					' gives "X2 : 1001". When both are DBNull, the text is "N/A" only if
					' _bShowAllReferenceDates is set; otherwise it stays empty and the row adds no
					' calibrator entry.
					Dim sCalStr As String = ""
					If Not IsDBNull(oReader("CAL_MODEL")) AndAlso Not IsDBNull(oReader("CAL_SERNO")) Then
						sCalStr = oReader("CAL_MODEL").ToString & " : " & oReader("CAL_SERNO").ToString

					ElseIf Not IsDBNull(oReader("CAL_MODEL")) AndAlso IsDBNull(oReader("CAL_SERNO")) Then
						sCalStr = oReader("CAL_MODEL").ToString

					ElseIf IsDBNull(oReader("CAL_MODEL")) AndAlso Not IsDBNull(oReader("CAL_SERNO")) Then
						sCalStr = oReader("CAL_SERNO").ToString

					ElseIf _bShowAllReferenceDates Then
						sCalStr = "N/A"
					End If
					' Calibration and due dates are appended only when a new display string is
					' appended, which keeps those two lists aligned with oCalibrators. For
					' example, two rows for "X2 : 1001" add one name and one date pair. A missing
					' or unparsable date becomes "N/A" only under _bShowAllReferenceDates;
					' otherwise the date list gets no entry.
					If sCalStr.Length > 0 AndAlso Not oCalibrators.Contains(sCalStr) Then
						oCalibrators.Add(sCalStr)
						If Not IsDBNull(oReader("CAL_CALDATE")) AndAlso IsDate(oReader("CAL_CALDATE")) Then
							' ToShortDateString formats the date in the current culture's short
							' date pattern, so the report text depends on the thread culture.
							oCalDate.Add(CDate(oReader("CAL_CALDATE")).ToShortDateString)
						ElseIf _bShowAllReferenceDates Then
							oCalDate.Add("N/A")
						End If
						If Not IsDBNull(oReader("CAL_DUEDATE")) AndAlso IsDate(oReader("CAL_DUEDATE")) Then
							oDueDate.Add(CDate(oReader("CAL_DUEDATE")).ToShortDateString)
						ElseIf _bShowAllReferenceDates Then
							oDueDate.Add("N/A")
						End If
					End If
					' X.2 Liste mit Kalibratormodellen
					If Not IsDBNull(oReader("CAL_MODEL")) Then
						' Unlike the display string above, these per-column lists are filled on
						' every row without a duplicate check. Two rows for the same calibrator
						' therefore add its model, serial number and other attributes twice.
						oCalModels.Add(oReader("CAL_MODEL").ToString)
					End If
					' X.3 Liste mit Kalibratorseriennummern
					If Not IsDBNull(oReader("CAL_SERNO")) Then
						oCalSerNos.Add(oReader("CAL_SERNO").ToString)
					End If
					' X.4 Liste mit Kalibratorisnewest
					If Not IsDBNull(oReader("CAL_ISNEWEST")) Then
						oIsNewest.Add(oReader("CAL_ISNEWEST").ToString)
					End If
					' X.5 Liste mit Kalibratorisactive
					If Not IsDBNull(oReader("CAL_ISACTIVE")) Then
						oIsActive.Add(oReader("CAL_ISACTIVE").ToString)
					End If
					' X.6 Liste mit Kalibratorisremoved
					If Not IsDBNull(oReader("CAL_REMOVED")) Then
						oIsRemoved.Add(oReader("CAL_REMOVED").ToString)
					End If
					' X.7 Liste mit Kalibratorassetnumber
					If Not IsDBNull(oReader("CAL_ASSETNUMBER")) Then
						oAssetNumber.Add(oReader("CAL_ASSETNUMBER").ToString)
					End If
					' X.8 Liste mit Kalibratorpurchasedate
					If Not IsDBNull(oReader("CAL_PURCHDATE")) AndAlso IsDate(oReader("CAL_PURCHDATE")) Then
						' The purchase date is added only when it is present and IsDate accepts
						' it. Unlike the calibration and due dates, it never gets an "N/A"
						' placeholder.
						oPurchaseDate.Add(CDate(oReader("CAL_PURCHDATE")).ToShortDateString)
					End If
					' X.9 Liste mit Kalibratorcoveragefactor
					If Not IsDBNull(oReader("CAL_COVERFACT")) Then
						oCoverageFactor.Add(oReader("CAL_COVERFACT").ToString)
					End If
					' X.10 Liste mit Kalibratortracedoc
					If Not IsDBNull(oReader("CAL_TRACEDOC")) Then
						oTraceDoc.Add(oReader("CAL_TRACEDOC").ToString)
					End If
					' X.11 Liste mit Kalibratormanufacturer
					If Not IsDBNull(oReader("CAL_MANUFACTURER")) Then
						oManufacturer.Add(oReader("CAL_MANUFACTURER").ToString)
					End If
					' X.12 Liste mit Kalibratorinterval
					If Not IsDBNull(oReader("CAL_INTERVAL")) Then
						oInterval.Add(oReader("CAL_INTERVAL").ToString)
					End If
					' X.13 Liste mit Kalibratorintervalunit
					If Not IsDBNull(oReader("CAL_INTERVALUNIT")) Then
						oIntervalUnit.Add(oReader("CAL_INTERVALUNIT").ToString)
					End If
					' X.14 Liste mit Kalibratorintervalunitcode
					If Not IsDBNull(oReader("CAL_INTERVALUNITCODE")) Then
						oIntervalUnitCode.Add(oReader("CAL_INTERVALUNITCODE").ToString)
					End If
					' X.15 Liste mit Kalibratorcalibhier
					If Not IsDBNull(oReader("CAL_CALIBHIER")) Then
						oCalibHier.Add(oReader("CAL_CALIBHIER").ToString)
					End If
					' X.16 Liste mit Kalibratornote
					If Not IsDBNull(oReader("CAL_NOTE")) Then
						oCalNote.Add(oReader("CAL_NOTE").ToString)
					End If

					' Handling module....
					If Not IsDBNull(oReader("MOD_MODEL")) AndAlso Not IsDBNull(oReader("MOD_SERNO")) Then
						' The module display string follows the same model/serial rules as the
						' calibrator string. It is appended on every row with no Contains check,
						' so a module repeated across rows appears once per row.
						oModules.Add(oReader("MOD_MODEL").ToString & " : " & oReader("MOD_SERNO").ToString)

					ElseIf Not IsDBNull(oReader("MOD_MODEL")) AndAlso IsDBNull(oReader("MOD_SERNO")) Then
						oModules.Add(oReader("MOD_MODEL").ToString)

					ElseIf IsDBNull(oReader("MOD_MODEL")) AndAlso Not IsDBNull(oReader("MOD_SERNO")) Then
						oModules.Add(oReader("MOD_SERNO").ToString)

					ElseIf _bShowAllReferenceDates Then
						oModules.Add("N/A")
					End If
					' X.2 Liste mit Modulmodellen
					If Not IsDBNull(oReader("MOD_MODEL")) Then
						oModModels.Add(oReader("MOD_MODEL").ToString)
					End If
					' X.3 Liste mit Modulseriennummern
					If Not IsDBNull(oReader("MOD_SERNO")) Then
						oModSerNos.Add(oReader("MOD_SERNO").ToString)
					End If
					' X.4 Liste mit Modulisnewest
					If Not IsDBNull(oReader("MOD_ISNEWEST")) Then
						oModIsNewest.Add(oReader("MOD_ISNEWEST").ToString)
					End If
					' X.5 Liste mit Modulisactive
					If Not IsDBNull(oReader("MOD_ISACTIVE")) Then
						oModIsActive.Add(oReader("MOD_ISACTIVE").ToString)
					End If
					' X.6 Liste mit Modulisremoved
					If Not IsDBNull(oReader("MOD_REMOVED")) Then
						oModIsRemoved.Add(oReader("MOD_REMOVED").ToString)
					End If
					' X.7 Liste mit Modulassetnumber
					If Not IsDBNull(oReader("MOD_ASSETNUMBER")) Then
						oModAssetNumber.Add(oReader("MOD_ASSETNUMBER").ToString)
					End If
					' X.8 Liste mit Modulpurchasedate
					If Not IsDBNull(oReader("MOD_PURCHDATE")) AndAlso IsDate(oReader("MOD_PURCHDATE")) Then
						oModPurchaseDate.Add(CDate(oReader("MOD_PURCHDATE")).ToShortDateString)
					End If
					' Module calibration and due dates are added per row, with "N/A" under
					' _bShowAllReferenceDates. The module strings are also added per row, so these
					' lists stay row-aligned with oModules when the flag is set.
					If Not IsDBNull(oReader("MOD_CALDATE")) AndAlso IsDate(oReader("MOD_CALDATE")) Then
						oModCalDate.Add(CDate(oReader("MOD_CALDATE")).ToShortDateString)
					ElseIf _bShowAllReferenceDates Then
						oModCalDate.Add("N/A")
					End If
					If Not IsDBNull(oReader("MOD_DUEDATE")) AndAlso IsDate(oReader("MOD_DUEDATE")) Then
						oModDueDate.Add(CDate(oReader("MOD_DUEDATE")).ToShortDateString)
					ElseIf _bShowAllReferenceDates Then
						oModDueDate.Add("N/A")
					End If
					' X.9 Liste mit Modultracedoc
					If Not IsDBNull(oReader("MOD_TRACEDOC")) Then
						oModTraceDoc.Add(oReader("MOD_TRACEDOC").ToString)
					End If
					' X.10 Liste mit Modulcallaboratory
					If Not IsDBNull(oReader("MOD_CALLABORATORY")) Then
						oModCalLaboratory.Add(oReader("MOD_CALLABORATORY").ToString)
					End If
					' X.11 Liste mit Modulconnectionstring
					If Not IsDBNull(oReader("MOD_CONNECTIONSTRING")) Then
						oModConnectionString.Add(oReader("MOD_CONNECTIONSTRING").ToString)
					End If
					' X.12 Liste mit Modulmanufacturer
					If Not IsDBNull(oReader("MOD_MANUFACTURER")) Then
						oModManufacturer.Add(oReader("MOD_MANUFACTURER").ToString)
					End If
					' X.13 Liste mit Modulinterval
					If Not IsDBNull(oReader("MOD_INTERVAL")) Then
						oModInterval.Add(oReader("MOD_INTERVAL").ToString)
					End If
					' X.14 Liste mit Modulintervalunit
					If Not IsDBNull(oReader("MOD_INTERVALUNIT")) Then
						oModIntervalUnit.Add(oReader("MOD_INTERVALUNIT").ToString)
					End If
					' X.15 Liste mit Modulintervalunitcode
					If Not IsDBNull(oReader("MOD_INTERVALUNITCODE")) Then
						oModIntervalUnitCode.Add(oReader("MOD_INTERVALUNITCODE").ToString)
					End If
					' X.16 Liste mit Modulnote
					If Not IsDBNull(oReader("MOD_NOTE")) Then
						oModNote.Add(oReader("MOD_NOTE").ToString)
					End If
					' The module uncertainty is kept as the text of the column value, like the
					' other attributes.
					If Not IsDBNull(oReader("MODULEUNCERTAINTY")) Then
						oModUncertainty.Add(oReader("MODULEUNCERTAINTY").ToString)
					End If
				Loop

				'========================================================
				'	Document links for the reference points calibrator....
				'========================================================
				Dim i As Integer = 0

				' Kalibratorgefäße....
				For Each i In iCalibratorCodes
					' Links are fetched once per distinct calibrator code. The table path and the
					' prefixed field name passed here match those of the CAL_DOCUMENTLINKXML
					' record built below. Every returned link is appended to aLinks and merged
					' into one string after the other lists are joined.
					aLinks.AddRange(Me.GetDocumentLinks(i, ValtaRa.Constants.ParentTypes.CALIBRATOR, _
					  "Calibration.Calibration_Points_in_Colums.Process_Instruments", _
					  bIsInput & "CAL_DOCUMENTLINKXML", dataConnection))
				Next
				' Kalibratormodule....
				i = 0
				' The For Each loop assigns each module code to i, so the value set just before it
				' is not used by the loop.
				For Each i In iModuleCodes
					' Module links use the CALMODULE parent type and the prefixed
					' MOD_DOCUMENTLINKXML field name, and are collected separately from calibrator
					' links.
					aModLinks.AddRange(Me.GetDocumentLinks(i, ValtaRa.Constants.ParentTypes.CALMODULE, _
					  "Calibration.Calibration_Points_in_Colums.Process_Instruments", _
					  bIsInput & "MOD_DOCUMENTLINKXML", dataConnection))
				Next

				'========================================================
				'	Umschreiben der Arraylists in Strings....
				'========================================================
				sCalibratorStrings = MakeListFromArray(oCalibrators, sCalibratorStrings, _bShowAllReferenceDates)
				' The third MakeListFromArray argument is _bShowAllReferenceDates only for lists
				' that can contain "N/A" entries: calibrator names, calibration and due dates,
				' module names and module dates. Every other list passes False.
				sCalModels = MakeListFromArray(oCalModels, sCalModels, False)
				sCalSerNos = MakeListFromArray(oCalSerNos, sCalSerNos, False)
				bIsNewests = MakeListFromArray(oIsNewest, bIsNewests, False)
				sCalIsActive = MakeListFromArray(oIsActive, sCalIsActive, False)
				sCalIsRemoved = MakeListFromArray(oIsRemoved, sCalIsRemoved, False)
				sCalAssetNumber = MakeListFromArray(oAssetNumber, sCalAssetNumber, False)
				sCalPurchaseDate = MakeListFromArray(oPurchaseDate, sCalPurchaseDate, False)
				sCalCoverageFactor = MakeListFromArray(oCoverageFactor, sCalCoverageFactor, False)
				' This list and the due date list share their "N/A" handling with the calibrator
				' name list, and both use the same flag.
				sCalCalDate = MakeListFromArray(oCalDate, sCalCalDate, _bShowAllReferenceDates)
				sCalDueDate = MakeListFromArray(oDueDate, sCalDueDate, _bShowAllReferenceDates)
				sCalTraceDoc = MakeListFromArray(oTraceDoc, sCalTraceDoc, False)
				sCalManufacturer = MakeListFromArray(oManufacturer, sCalManufacturer, False)
				sCalInterval = MakeListFromArray(oInterval, sCalInterval, False)
				sCalIntervalUnit = MakeListFromArray(oIntervalUnit, sCalIntervalUnit, False)
				sCalIntervalUnitCode = MakeListFromArray(oIntervalUnitCode, sCalIntervalUnitCode, False)
				sCalibHier = MakeListFromArray(oCalibHier, sCalibHier, False)
				sCalNote = MakeListFromArray(oCalNote, sCalNote, False)

				For Each oLink As Object In aLinks
					' The duplicate test looks for the whole link between "; " separators in the
					' text joined so far. An empty link value is never added.
					If CType(oLink, RecordObj).Value.ToString.Length > 0 AndAlso _
					  InStr("; " & sCalDocumentLink & "; ", "; " & CType(oLink, RecordObj).Value.ToString & "; ") = 0 Then
						' Worked example: if the text so far is "a.pdf; b.pdf" and the link is
						' "b.pdf", InStr finds "; b.pdf; " and the link is skipped. A link
						' "ab.pdf" would not match "b.pdf", because the padding forces whole-entry
						' matches. The separator is added only after the first entry, so the text
						' never starts with "; ".
						If sCalDocumentLink.Length > 0 Then
							sCalDocumentLink = sCalDocumentLink & "; "
						End If
						sCalDocumentLink = sCalDocumentLink & CType(oLink, RecordObj).Value.ToString
					End If
				Next

				'Module
				sMODModulesStr = MakeListFromArray(oModules, sMODModulesStr, _bShowAllReferenceDates)
				' Module lists are joined the same way as the calibrator lists. The name list and
				' the two date lists honour _bShowAllReferenceDates.
				sModModels = MakeListFromArray(oModModels, sModModels, False)
				sModSerNos = MakeListFromArray(oModSerNos, sModSerNos, False)
				sModIsNewest = MakeListFromArray(oModIsNewest, sModIsNewest, False)
				sModIsActive = MakeListFromArray(oModIsActive, sModIsActive, False)
				sModIsRemoved = MakeListFromArray(oModIsRemoved, sModIsRemoved, False)
				smodAssetNumber = MakeListFromArray(oModAssetNumber, smodAssetNumber, False)
				sModPurchaseDate = MakeListFromArray(oModPurchaseDate, sModPurchaseDate, False)
				sModCalDate = MakeListFromArray(oModCalDate, sModCalDate, _bShowAllReferenceDates)
				sModDueDate = MakeListFromArray(oModDueDate, sModDueDate, _bShowAllReferenceDates)
				sModTraceDoc = MakeListFromArray(oModTraceDoc, sModTraceDoc, False)
				sModCalLaboratory = MakeListFromArray(oModCalLaboratory, sModCalLaboratory, False)
				sModConnectionString = MakeListFromArray(oModConnectionString, sModConnectionString, False)
				sModManufacturer = MakeListFromArray(oModManufacturer, sModManufacturer, False)
				sModInterval = MakeListFromArray(oModInterval, sModInterval, False)
				sModIntervalUnit = MakeListFromArray(oModIntervalUnit, sModIntervalUnit, False)
				sModIntervalUnitCode = MakeListFromArray(oModIntervalUnitCode, sModIntervalUnitCode, False)
				sModNote = MakeListFromArray(oModNote, sModNote, False)
				sModUncertainty = MakeListFromArray(oModUncertainty, sModUncertainty, False)

				For Each oLink As Object In aModLinks
					' This uses the same whole-link duplicate test and "; " separator as the
					' calibrator links.
					If CType(oLink, RecordObj).Value.ToString.Length > 0 AndAlso _
					  InStr("; " & sModDocumentLink & "; ", "; " & CType(oLink, RecordObj).Value.ToString & "; ") = 0 Then
						' The same rule applies here: a separator is placed only between entries,
						' never before the first one.
						If sModDocumentLink.Length > 0 Then
							sModDocumentLink = sModDocumentLink & "; "
						End If
						sModDocumentLink = sModDocumentLink & CType(oLink, RecordObj).Value.ToString
					End If
				Next
			End If

		Catch ex As Exception

		End Try

		' Records are built whether or not the query ran. An exception here is also discarded, and
		' the method returns only the records added before the failure.
		Try
			Dim oRO As ValleRo.BxData.RecordObj
			' Each record is given the same table path, the prefixed field name, the String type
			' and its joined value. The final argument 1 is passed unchanged to every record.
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_CALIBRATORS", Type.GetType("System.String"), sCalibratorStrings, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_MODEL", Type.GetType("System.String"), sCalModels, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_SERNO", Type.GetType("System.String"), sCalSerNos, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_ISNEWEST", Type.GetType("System.String"), bIsNewests, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_ISACTIVE", Type.GetType("System.String"), sCalIsActive, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_REMOVED", Type.GetType("System.String"), sCalIsRemoved, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_ASSETNUMBER", Type.GetType("System.String"), sCalAssetNumber, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_PURCHDATE", Type.GetType("System.String"), sCalPurchaseDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_COVERFACT", Type.GetType("System.String"), sCalCoverageFactor, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_CALDATE", Type.GetType("System.String"), sCalCalDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_DUEDATE", Type.GetType("System.String"), sCalDueDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_TRACEDOC", Type.GetType("System.String"), sCalTraceDoc, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_MANUFACTURER", Type.GetType("System.String"), sCalManufacturer, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_INTERVAL", Type.GetType("System.String"), sCalInterval, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_INTERVALUNIT", Type.GetType("System.String"), sCalIntervalUnit, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_INTERVALUNITCODE", Type.GetType("System.String"), sCalIntervalUnitCode, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_CALIBHIER", Type.GetType("System.String"), sCalibHier, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_NOTE", Type.GetType("System.String"), sCalNote, 1)
			myRecordObjs.Add(oRO)

			' The calibrator document link record comes after all the other calibrator fields and
			' before the module fields.
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "CAL_DOCUMENTLINKXML", Type.GetType("System.String"), sCalDocumentLink, 1)
			myRecordObjs.Add(oRO)

			' Module
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_MODULES", Type.GetType("System.String"), sMODModulesStr, 1)
			' The module records follow in the same order the module strings were joined, with the
			' document link and uncertainty last.
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_MODEL", Type.GetType("System.String"), sModModels, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_SERNO", Type.GetType("System.String"), sModSerNos, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_ISNEWEST", Type.GetType("System.String"), sModIsNewest, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_ISACTIVE", Type.GetType("System.String"), sModIsActive, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_REMOVED", Type.GetType("System.String"), sModIsRemoved, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_ASSETNUMBER", Type.GetType("System.String"), smodAssetNumber, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_PURCHDATE", Type.GetType("System.String"), sModPurchaseDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_CALDATE", Type.GetType("System.String"), sModCalDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_DUEDATE", Type.GetType("System.String"), sModDueDate, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_TRACEDOC", Type.GetType("System.String"), sModTraceDoc, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_CALLABORATORY", Type.GetType("System.String"), sModCalLaboratory, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_CONNECTIONSTRING", Type.GetType("System.String"), sModConnectionString, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_MANUFACTURER", Type.GetType("System.String"), sModManufacturer, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_INTERVAL", Type.GetType("System.String"), sModInterval, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_INTERVALUNIT", Type.GetType("System.String"), sModIntervalUnit, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_INTERVALUNITCODE", Type.GetType("System.String"), sModIntervalUnitCode, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_NOTE", Type.GetType("System.String"), sModNote, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MOD_DOCUMENTLINKXML", Type.GetType("System.String"), sModDocumentLink, 1)
			myRecordObjs.Add(oRO)
			oRO = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", bIsInput & "MODULEUNCERTAINTY", Type.GetType("System.String"), sModUncertainty, 1)
			myRecordObjs.Add(oRO)
		Catch ex As Exception

		End Try

		' This repeats the condition under which the query ran. The reader can only have been
		' opened when none of the three flags is set, and the Nothing check covers an
		' ExecuteReader that threw before assigning it.
		If (Not _bScale) AndAlso _
			 (Not _bSwitch) AndAlso _
			 (Not _bCheckList) Then
			If oReader IsNot Nothing AndAlso (oReader.IsClosed = False) Then oReader.Close()
		End If

		' ToArray with the element type gives a typed RecordObj array. With no exception in the
		' second block it holds 39 records, whether or not the query ran.
		Return CType(myRecordObjs.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())
	End Function

End Class
