' Builds the calibrator and module reference data shown for a certificate's switch points, for
' either the set or the reset side of a switch. The single function first reads the switch point
' codes that belong to a repeat code. It then runs a second query for each code and gathers that
' query's rows into per-field ArrayLists, which MakeListFromArray and an inline duplicate check
' turn into one string per field. Each string is appended to an outer list, so every outer list
' holds one entry per switch point code, in the order the first query returned the codes. The
' outer lists are returned inside one ArrayList in a fixed order that callers read by position.
' The _bShowAllReferenceDates field decides whether missing names and dates become "N/A"
' placeholders or are left out.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Reflection
Imports SelsaRel
Imports ValtaRa
Imports ValtaRa.RecordServices
Imports ValleRo
Imports ValleRo.BxData
Imports AldeNex

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region " Private methods "

#Region "Calibration-related reports"
    ''' <summary>
    ''' Gets the calibrator and module references of the switch points for certificates
    ''' </summary>
    ''' <returns>Array list of report data</returns>
    Private Function GetSwitchReferencesForCertificates(ByVal repeatCode As Integer, ByVal isSetPoint As Boolean, ByVal dataConnection As IDataConnection) As ArrayList
        ' suffix is put in front of the document-link column names passed to GetDocumentLinks: for
        ' a set point the calibrator column becomes "SETCAL_DOCUMENTLINKXML", and for a reset
        ' point it becomes "RESETCAL_DOCUMENTLINKXML".
        Dim suffix As String = ""
        If isSetPoint Then suffix = "SET" Else suffix = "RESET"

        ' Return value: an ArrayList whose elements are themselves ArrayLists, one for each report
        ' field, added in a fixed order at the end of the function.
        Dim switchRefs As New ArrayList

        'Get a list of switch point codes for the specified repeating serial number
        cmdGetSwitchPointCodes.Connection = dataConnection.DbConnection
        ' The command uses the connection held by dataConnection, so the caller must pass a usable
        ' connection; the repeat code selects which switch points are listed.
        cmdGetSwitchPointCodes.Parameters("REPEATCODE").Value = repeatCode
        Dim rdr As IDataReader = cmdGetSwitchPointCodes.ExecuteReader(CommandBehavior.SingleResult)

        Dim switchRefCodes As New ArrayList
        Do While rdr.Read
            ' Rows with a null CODE are skipped, so such a switch point gets no entry in any
            ' returned list; CInt converts the remaining values for the Integer loop variable
            ' below.
            If Not IsDBNull(rdr.Item("CODE")) Then switchRefCodes.Add(CInt(rdr.Item("CODE")))
        Loop
        ' The reader is closed before rdr is reassigned to the per-code reader inside the loop.
        rdr.Close()

        ' Outer accumulators: each gets exactly one string per switch point code, appended
        ' unconditionally at the end of each loop pass, so index i of every list refers to the
        ' same switch point.
        Dim tempSRCalNames As New ArrayList
        Dim tempSRCalModels As New ArrayList
        Dim tempSRCalSerNumbers As New ArrayList
        Dim tempSRCalIsNewest As New ArrayList
        Dim tempSRCalIsActive As New ArrayList
        Dim tempSRCalIsRemoved As New ArrayList
        Dim tempSRCalAssetNumbers As New ArrayList
        Dim tempSRCalPurchaseDates As New ArrayList
        Dim tempSRCalCoverFacts As New ArrayList
        Dim tempSRCalCalibrationDates As New ArrayList
        Dim tempSRCalDueDates As New ArrayList
        Dim tempSRCalManufacturers As New ArrayList
        Dim tempSRCalIntervals As New ArrayList
        Dim tempSRCalIntervalUnits As New ArrayList
        Dim tempSRCalIntervalUnitCodes As New ArrayList
        Dim tempSRCalDocLinks As New ArrayList
        Dim tempSRCalTraceDocs As New ArrayList
        Dim tempSRCalHier As New ArrayList
        Dim tempSRCalNotes As New ArrayList

        Dim tempSRMoNames As New ArrayList
        Dim tempSRMoModels As New ArrayList
        Dim tempSRMoSerNumbers As New ArrayList
        Dim tempSRMoIsNewest As New ArrayList
        Dim tempSRMoIsActive As New ArrayList
        Dim tempSRMoIsRemoved As New ArrayList
        Dim tempSRMoAssetNumbers As New ArrayList
        Dim tempSRMoPurchaseDates As New ArrayList
        Dim tempSRMoCalDates As New ArrayList
        Dim tempSRMoDueDates As New ArrayList
        Dim tempSRMoDocLinks As New ArrayList
        Dim tempSRMoTraceDocs As New ArrayList
        Dim tempSRMoCalLaboratories As New ArrayList
        Dim tempSRMoMoConnStrings As New ArrayList
        Dim tempSRMoManufacturers As New ArrayList
        Dim tempSRMoIntervals As New ArrayList
        Dim tempSRMoIntervalUnits As New ArrayList
        Dim tempSRMoIntervalUnitCodes As New ArrayList
        Dim tempSRMoNotes As New ArrayList

        Dim tempSRProcInstUncert As New ArrayList

        ' Per-switch-point result strings, declared once and cleared at the start of each loop
        ' pass.
        Dim sCalName As String = ""
        Dim sCalModel As String = ""
        Dim sCalSerNumber As String = ""
        Dim sCalNewest As String = ""
        Dim sCalActive As String = ""
        Dim sCalRemoved As String = ""
        Dim sCalAssetNum As String = ""
        Dim sCalPurchDate As String = ""
        Dim sCalCoverFact As String = ""
        Dim sCalCalDate As String = ""
        Dim sCalDueDate As String = ""
        Dim sCalManufacturer As String = ""
        Dim sCalInterval As String = ""
        Dim sCalIntervalUnits As String = ""
        Dim sCalIntervalUnitCodes As String = ""
        Dim sCalDocLinks As String = ""
        Dim sCalTraceDocs As String = ""
        Dim sCalHier As String = ""
        Dim sCalNotes As String = ""
        Dim sMoName As String = ""
        Dim sMoModel As String = ""
        Dim sMoSerNumber As String = ""
        Dim sMoNewest As String = ""
        Dim sMoActive As String = ""
        Dim sMoRemoved As String = ""
        Dim sMoAssetNum As String = ""
        Dim sMoPurchDate As String = ""
        Dim sMoCalDate As String = ""
        Dim sMoDueDate As String = ""
        Dim sMoDocLinks As String = ""
        Dim sMoTraceDoc As String = ""
        Dim sMoCalLab As String = ""
        Dim sMoConnString As String = ""
        Dim sMoManufacturer As String = ""
        Dim sMoInterval As String = ""
        Dim sMoIntervalUnit As String = ""
        Dim sMoIntervalUnitCode As String = ""
        Dim sMoNote As String = ""
        Dim sProcInstUncert As String = ""

        For Each switchRefCode As Integer In switchRefCodes
            'Obtain the switch reference with the identified code for the provided repeating serial numbers 
            cmdGetSwitchReferencesByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            DirectCast(cmdGetSwitchReferencesByCode.Parameters("CODE"), IDataParameter).Value = switchRefCode
            ' ISSETPOINT receives 1 for a set point and 0 for a reset point, so one command serves
            ' both sides; this value and suffix both come from isSetPoint.
            If isSetPoint Then DirectCast(cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT"), IDataParameter).Value = 1 Else DirectCast(cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT"), IDataParameter).Value = 0
            ' rdr now holds this code's rows; it stays open while the rows are read and
            ' GetDocumentLinks runs, and it is closed at the end of the pass.
            rdr = cmdGetSwitchReferencesByCode.ExecuteReader(CommandBehavior.SingleResult)

            'Declare temporary variables of the type ArrayList to hold variable-length lists for 
            'certain abstract entity types such as Document
            Dim tempCals As New ArrayList
            ' Per-pass field lists are created again for each switch point code, so values from
            ' one point never reach another point's strings.
            Dim tempCalModels As New ArrayList
            Dim tempCalSerNumbers As New ArrayList
            Dim tempCalNewest As New ArrayList
            Dim tempCalActive As New ArrayList
            Dim tempCalRemoved As New ArrayList
            Dim tempCalAssetNumbers As New ArrayList
            Dim tempCalPurchaseDates As New ArrayList
            Dim tempCalCoveragefacts As New ArrayList
            Dim tempCalCalibDates As New ArrayList
            Dim tempCalDueDates As New ArrayList
            Dim tempCalManufacturers As New ArrayList
            Dim tempCalIntervals As New ArrayList
            Dim tempCalIntervalUnits As New ArrayList
            Dim tempCalIntervalUnitCodes As New ArrayList
            Dim tempCalTraceDocs As New ArrayList
            Dim tempCalCalHier As New ArrayList
            Dim tempCalNotes As New ArrayList
            Dim tempCalDocLinks As New ArrayList
            ' Distinct non-null calibrator codes seen so far in this pass; these drive the
            ' calibrator document-link lookups.
            Dim tempCalCodes As New ArrayList

            Dim tempMos As New ArrayList
            Dim tempMoModels As New ArrayList
            Dim tempMoSerNumbers As New ArrayList
            Dim tempMoNewest As New ArrayList
            Dim tempMoActive As New ArrayList
            Dim tempMoRemoved As New ArrayList
            Dim tempMoAssetNumbers As New ArrayList
            Dim tempMoPurchaseDates As New ArrayList
            Dim tempMoCalDates As New ArrayList
            Dim tempMoDueDates As New ArrayList
            Dim tempMoTraceDocs As New ArrayList
            Dim tempMoCalLaboratories As New ArrayList
            Dim tempMoConnectionstrings As New ArrayList
            Dim tempMoManufacturers As New ArrayList
            Dim tempMoIntervals As New ArrayList
            Dim tempMoIntervalUnits As New ArrayList
            Dim tempMoIntervalUnitCodes As New ArrayList
            Dim tempMoNotes As New ArrayList
            Dim tempMoDocLinks As New ArrayList
            ' Distinct non-null calibration module codes seen so far in this pass, used for the
            ' module document-link lookups.
            Dim tempCalModuleCodes As New ArrayList

            Dim tempProcInstUncerts As New ArrayList

            ' Every result string is reset here. Without this reset, the document-link strings,
            ' which are built with +=, would carry the previous switch point's links into this
            ' one, and the previous text would be passed as the second argument of
            ' MakeListFromArray.
            sCalName = "" : sCalSerNumber = "" : sCalModel = "" : sCalNewest = "" : sCalActive = "" : sCalRemoved = "" : sCalAssetNum = "" : sCalPurchDate = ""
            sCalCoverFact = "" : sCalCalDate = "" : sCalDueDate = "" : sMoName = "" : sMoModel = "" : sMoSerNumber = "" : sMoNewest = "" : sMoActive = "" : sMoRemoved = "" : sMoAssetNum = "" : sMoPurchDate = ""
            sMoCalDate = "" : sMoTraceDoc = "" : sMoCalLab = "" : sMoConnString = "" : sMoDueDate = "" : sMoManufacturer = "" : sMoInterval = "" : sMoDocLinks = "" : sProcInstUncert = "" : sMoIntervalUnit = ""
            sMoIntervalUnitCode = "" : sMoNote = "" : sCalTraceDocs = "" : sCalHier = "" : sCalNotes = "" : sCalDocLinks = "" : sCalManufacturer = "" : sCalInterval = "" : sCalIntervalUnits = "" : sCalIntervalUnitCodes = ""

            'Loop through all records in the returned recordset, creating array lists of variables
            While rdr.Read
                ' A calibrator code is added only if no equal code is already in tempCalCodes. The
                ' linear scan compares as Integer, so rows carrying codes 7, 7, 9 leave
                ' tempCalCodes as {7, 9}.
                If Not IsDBNull(rdr.Item("CALIBRATORCODE")) Then
                    If tempCalCodes.Count > 0 Then
                        Dim calKeyIsPresent As Boolean = False

                        For Each tempKey As Integer In tempCalCodes
                            ' In this single-line If, both the flag assignment and Exit For belong
                            ' to Then, so the scan stops only at the first match.
                            If tempKey = CType(rdr.Item("CALIBRATORCODE"), Integer) Then calKeyIsPresent = True : Exit For
                        Next

                        ' The raw reader value is stored, not the converted Integer; the For Each
                        ' over tempCalCodes converts it back when the links are fetched.
                        If Not calKeyIsPresent Then tempCalCodes.Add(rdr.Item("CALIBRATORCODE"))
                    Else
                        tempCalCodes.Add(rdr.Item("CALIBRATORCODE"))
                    End If
                End If
                ' Same distinct-code rule as above, applied to calibration module codes.
                If Not IsDBNull(rdr.Item("CALMODULECODE")) Then
                    If tempCalModuleCodes.Count > 0 Then
                        Dim calKeyIsPresent As Boolean = False

                        For Each tempKey As Integer In tempCalModuleCodes
                            If tempKey = CType(rdr.Item("CALMODULECODE"), Integer) Then calKeyIsPresent = True : Exit For
                        Next

                        If Not calKeyIsPresent Then tempCalModuleCodes.Add(rdr.Item("CALMODULECODE"))
                    Else
                        tempCalModuleCodes.Add(rdr.Item("CALMODULECODE"))
                    End If
                End If

                ' Display name: model and serial are joined by " : " when both exist, so model
                ' X100 with serial 55 gives "X100 : 55", and a single part is used as it is. With
                ' both null the name is "N/A" if _bShowAllReferenceDates is set; otherwise it
                ' stays empty and the row adds no calibrator name or dates.
                Dim sFullCalName As String = ""
                If Not IsDBNull(rdr.Item("CAL_MODEL")) AndAlso Not IsDBNull(rdr.Item("CAL_SERNO")) Then sFullCalName = rdr.Item("CAL_MODEL").ToString() + " : " + rdr.Item("CAL_SERNO").ToString()
                If Not IsDBNull(rdr.Item("CAL_MODEL")) AndAlso IsDBNull(rdr.Item("CAL_SERNO")) Then sFullCalName = rdr.Item("CAL_MODEL").ToString()
                If IsDBNull(rdr.Item("CAL_MODEL")) AndAlso Not IsDBNull(rdr.Item("CAL_SERNO")) Then sFullCalName = rdr.Item("CAL_SERNO").ToString()
                If IsDBNull(rdr.Item("CAL_MODEL")) AndAlso IsDBNull(rdr.Item("CAL_SERNO")) AndAlso _bShowAllReferenceDates Then sFullCalName = "N/A"

                ' Only the first row with a given name adds its calibration and due dates, so the
                ' date lists follow the distinct names in tempCals. A missing or non-date value
                ' becomes "N/A" when _bShowAllReferenceDates is set; otherwise it is skipped, and
                ' the date lists can be shorter than tempCals.
                If sFullCalName.Length > 0 AndAlso tempCals.Contains(sFullCalName) = False Then
                    tempCals.Add(sFullCalName)

                    ' In this single-line form, Else If _bShowAllReferenceDates Then is a nested
                    ' If inside the Else branch, so nothing is added when the date is missing and
                    ' the flag is off.
                    If Not IsDBNull(rdr.Item("CAL_CALDATE")) AndAlso IsDate(rdr.Item("CAL_CALDATE")) Then tempCalCalibDates.Add(CDate(rdr.Item("CAL_CALDATE")).ToShortDateString()) Else If _bShowAllReferenceDates Then tempCalCalibDates.Add("N/A")
                    If Not IsDBNull(rdr.Item("CAL_DUEDATE")) AndAlso IsDate(rdr.Item("CAL_DUEDATE")) Then tempCalDueDates.Add(CDate(rdr.Item("CAL_DUEDATE")).ToShortDateString()) Else If _bShowAllReferenceDates Then tempCalDueDates.Add("N/A")
                End If

                ' The remaining calibrator fields are added for every row, not once per distinct
                ' calibrator, and null values are skipped, so these lists need not match tempCals
                ' or each other in length. Purchase dates that IsDate rejects are also dropped,
                ' with no "N/A" fallback.
                If Not IsDBNull(rdr.Item("CAL_MODEL")) Then tempCalModels.Add(rdr.Item("CAL_MODEL").ToString())
                If Not IsDBNull(rdr.Item("CAL_SERNO")) Then tempCalSerNumbers.Add(rdr.Item("CAL_SERNO").ToString())
                If Not IsDBNull(rdr.Item("CAL_ISNEWEST")) Then tempCalNewest.Add(rdr.Item("CAL_ISNEWEST").ToString())
                If Not IsDBNull(rdr.Item("CAL_ISACTIVE")) Then tempCalActive.Add(rdr.Item("CAL_ISACTIVE").ToString())
                If Not IsDBNull(rdr.Item("CAL_REMOVED")) Then tempCalRemoved.Add(rdr.Item("CAL_REMOVED").ToString())
                If Not IsDBNull(rdr.Item("CAL_ASSETNUMBER")) Then tempCalAssetNumbers.Add(rdr.Item("CAL_ASSETNUMBER").ToString())
                If Not IsDBNull(rdr.Item("CAL_PURCHDATE")) AndAlso IsDate(rdr.Item("CAL_PURCHDATE")) Then tempCalPurchaseDates.Add(CDate(rdr.Item("CAL_PURCHDATE")).ToShortDateString())
                If Not IsDBNull(rdr.Item("CAL_COVERFACT")) Then tempCalCoveragefacts.Add(rdr.Item("CAL_COVERFACT").ToString())
                If Not IsDBNull(rdr.Item("CAL_TRACEDOC")) Then tempCalTraceDocs.Add(rdr.Item("CAL_TRACEDOC").ToString())
                If Not IsDBNull(rdr.Item("CAL_MANUFACTURER")) Then tempCalManufacturers.Add(rdr.Item("CAL_MANUFACTURER").ToString())
                If Not IsDBNull(rdr.Item("CAL_INTERVAL")) Then tempCalIntervals.Add(rdr.Item("CAL_INTERVAL").ToString())
                If Not IsDBNull(rdr.Item("CAL_INTERVALUNIT")) Then tempCalIntervalUnits.Add(rdr.Item("CAL_INTERVALUNIT").ToString())
                If Not IsDBNull(rdr.Item("CAL_INTERVALUNITCODE")) Then tempCalIntervalUnitCodes.Add(rdr.Item("CAL_INTERVALUNITCODE").ToString())
                If Not IsDBNull(rdr.Item("CAL_CALIBHIER")) Then tempCalCalHier.Add(rdr.Item("CAL_CALIBHIER").ToString())
                If Not IsDBNull(rdr.Item("CAL_NOTE")) Then tempCalNotes.Add(rdr.Item("CAL_NOTE").ToString())

                ' Module names follow the same model/serial rule as calibrator names but have no
                ' distinct-name check, so a module appears once for each row that carries it.
                If Not IsDBNull(rdr.Item("MOD_MODEL")) AndAlso Not IsDBNull(rdr.Item("MOD_SERNO")) Then tempMos.Add(rdr.Item("MOD_MODEL").ToString() + " : " + rdr.Item("MOD_SERNO").ToString())
                If Not IsDBNull(rdr.Item("MOD_MODEL")) AndAlso IsDBNull(rdr.Item("MOD_SERNO")) Then tempMos.Add(rdr.Item("MOD_MODEL").ToString())
                If IsDBNull(rdr.Item("MOD_MODEL")) AndAlso Not IsDBNull(rdr.Item("MOD_SERNO")) Then tempMos.Add(rdr.Item("MOD_SERNO").ToString())
                If IsDBNull(rdr.Item("MOD_MODEL")) AndAlso IsDBNull(rdr.Item("MOD_SERNO")) AndAlso _bShowAllReferenceDates Then tempMos.Add("N/A")

                If Not IsDBNull(rdr.Item("MOD_MODEL")) Then tempMoModels.Add(rdr.Item("MOD_MODEL").ToString())
                If Not IsDBNull(rdr.Item("MOD_SERNO")) Then tempMoSerNumbers.Add(rdr.Item("MOD_SERNO").ToString())
                If Not IsDBNull(rdr.Item("MOD_ISNEWEST")) Then tempMoNewest.Add(rdr.Item("MOD_ISNEWEST").ToString())
                If Not IsDBNull(rdr.Item("MOD_ISACTIVE")) Then tempMoActive.Add(rdr.Item("MOD_ISACTIVE").ToString())
                If Not IsDBNull(rdr.Item("MOD_REMOVED")) Then tempMoRemoved.Add(rdr.Item("MOD_REMOVED").ToString())
                If Not IsDBNull(rdr.Item("MOD_ASSETNUMBER")) Then tempMoAssetNumbers.Add(rdr.Item("MOD_ASSETNUMBER").ToString())
                If Not IsDBNull(rdr.Item("MOD_PURCHDATE")) AndAlso IsDate(rdr.Item("MOD_PURCHDATE")) Then tempMoPurchaseDates.Add(CDate(rdr.Item("MOD_PURCHDATE")).ToShortDateString())
                ' Module calibration and due dates get the "N/A" fallback like calibrator dates,
                ' but they are added on every row, not only on a module's first row.
                If Not IsDBNull(rdr.Item("MOD_CALDATE")) AndAlso IsDate(rdr.Item("MOD_CALDATE")) Then tempMoCalDates.Add(CDate(rdr.Item("MOD_CALDATE")).ToShortDateString()) Else If _bShowAllReferenceDates Then tempMoCalDates.Add("N/A")
                If Not IsDBNull(rdr.Item("MOD_DUEDATE")) AndAlso IsDate(rdr.Item("MOD_DUEDATE")) Then tempMoDueDates.Add(CDate(rdr.Item("MOD_DUEDATE")).ToShortDateString()) Else If _bShowAllReferenceDates Then tempMoDueDates.Add("N/A")
                If Not IsDBNull(rdr.Item("MOD_TRACEDOC")) Then tempMoTraceDocs.Add(rdr.Item("MOD_TRACEDOC").ToString())
                If Not IsDBNull(rdr.Item("MOD_CALLABORATORY")) Then tempMoCalLaboratories.Add(rdr.Item("MOD_CALLABORATORY").ToString())
                If Not IsDBNull(rdr.Item("MOD_CONNECTIONSTRING")) Then tempMoConnectionstrings.Add(rdr.Item("MOD_CONNECTIONSTRING").ToString())
                If Not IsDBNull(rdr.Item("MOD_MANUFACTURER")) Then tempMoManufacturers.Add(rdr.Item("MOD_MANUFACTURER").ToString())
                If Not IsDBNull(rdr.Item("MOD_INTERVAL")) Then tempMoIntervals.Add(rdr.Item("MOD_INTERVAL").ToString())
                If Not IsDBNull(rdr.Item("MOD_INTERVALUNIT")) Then tempMoIntervalUnits.Add(rdr.Item("MOD_INTERVALUNIT").ToString())
                If Not IsDBNull(rdr.Item("MOD_INTERVALUNITCODE")) Then tempMoIntervalUnitCodes.Add(rdr.Item("MOD_INTERVALUNITCODE").ToString())
                If Not IsDBNull(rdr.Item("MOD_NOTE")) Then tempMoNotes.Add(rdr.Item("MOD_NOTE").ToString())

                ' MODULEUNCERTAINTY goes into its own list, which is returned separately from the
                ' calibrator and module field groups.
                If Not IsDBNull(rdr.Item("MODULEUNCERTAINTY")) Then tempProcInstUncerts.Add(rdr.Item("MODULEUNCERTAINTY").ToString())

                ' calKey is declared outside the loops so that both For Each statements below
                ' reuse it as their loop variable.
                Dim calKey As Integer = 0

                'Log document links
                For Each calKey In tempCalCodes
                    ' This runs inside the row loop, so each row fetches the links of every
                    ' calibrator code collected so far. Links for a code first seen on an earlier
                    ' row are fetched again, and the repeats are removed by the duplicate check
                    ' after the row loop.
                    tempCalDocLinks.AddRange(Me.GetDocumentLinks(calKey, ValtaRa.Constants.ParentTypes.Calibration, "Calibration.Calibration_Points_in_Colums.Process_Instruments", suffix & "CAL_DOCUMENTLINKXML", dataConnection))
                Next

                calKey = 0
                For Each calKey In tempCalModuleCodes
                    ' Module links use ParentTypes.CALMODULE and the MOD_ column name with the
                    ' same SET or RESET prefix, for example "RESETMOD_DOCUMENTLINKXML" for a reset
                    ' point.
                    tempMoDocLinks.AddRange(Me.GetDocumentLinks(calKey, ValtaRa.Constants.ParentTypes.CALMODULE, "Calibration.Calibration_Points_in_Colums.Process_Instruments", suffix & "MOD_DOCUMENTLINKXML", dataConnection))
                Next
            End While

            ' Each per-pass list is collapsed into one string by MakeListFromArray, with the
            ' current string, empty after the reset above, as the second argument. Only the name
            ' and date lists, which are the ones that can hold "N/A", pass _bShowAllReferenceDates
            ' as the third argument; all others pass False.
            sCalName = Me.MakeListFromArray(tempCals, sCalName, _bShowAllReferenceDates)
            sCalSerNumber = Me.MakeListFromArray(tempCalSerNumbers, sCalSerNumber, False)
            sCalModel = Me.MakeListFromArray(tempCalModels, sCalModel, False)
            sCalNewest = Me.MakeListFromArray(tempCalNewest, sCalNewest, False)
            sCalActive = Me.MakeListFromArray(tempCalActive, sCalActive, False)
            sCalRemoved = Me.MakeListFromArray(tempCalRemoved, sCalRemoved, False)
            sCalAssetNum = Me.MakeListFromArray(tempCalAssetNumbers, sCalAssetNum, False)
            sCalPurchDate = Me.MakeListFromArray(tempCalPurchaseDates, sCalPurchDate, False)
            sCalCoverFact = Me.MakeListFromArray(tempCalCoveragefacts, sCalCoverFact, False)
            sCalCalDate = Me.MakeListFromArray(tempCalCalibDates, sCalCalDate, _bShowAllReferenceDates)
            sCalDueDate = Me.MakeListFromArray(tempCalDueDates, sCalDueDate, _bShowAllReferenceDates)
            sCalTraceDocs = Me.MakeListFromArray(tempCalTraceDocs, sCalTraceDocs, False)
            sCalManufacturer = Me.MakeListFromArray(tempCalManufacturers, sCalManufacturer, False)
            sCalInterval = Me.MakeListFromArray(tempCalIntervals, sCalInterval, False)
            sCalIntervalUnits = Me.MakeListFromArray(tempCalIntervalUnits, sCalIntervalUnits, False)
            sCalIntervalUnitCodes = Me.MakeListFromArray(tempCalIntervalUnitCodes, sCalIntervalUnitCodes, False)
            sCalHier = Me.MakeListFromArray(tempCalCalHier, sCalHier, False)
            sCalNotes = Me.MakeListFromArray(tempCalNotes, sCalNotes, False)

            ' Duplicates are dropped by looking for the whole link between "; " separators in the
            ' joined string, so "A1" after "A12" is still added. Links are joined with "; ".
            For Each tempObj As ValleRo.BxData.RecordObj In tempCalDocLinks
                ' The For Each casts each element to RecordObj, so GetDocumentLinks must return
                ' RecordObj items or the cast throws InvalidCastException. A true repeat is
                ' caught: with sCalDocLinks = "A12; A1", searching "; A12; A1; " for "; A1; "
                ' returns 6, so A1 is not added again.
                If InStr("; " & sCalDocLinks & "; ", "; " & tempObj.Value.ToString() & "; ") = 0 Then
                    ' The separator goes in only before the second and later links, so a single
                    ' link has no leading "; ".
                    If sCalDocLinks.Length > 0 Then sCalDocLinks += "; "
                    sCalDocLinks += tempObj.Value.ToString()
                End If
            Next

            ' Module strings are built the same way; module names and module calibration and due
            ' dates pass _bShowAllReferenceDates, while the other module fields and the
            ' uncertainty list pass False.
            sMoName = Me.MakeListFromArray(tempMos, sMoName, _bShowAllReferenceDates)
            sMoSerNumber = Me.MakeListFromArray(tempMoSerNumbers, sMoSerNumber, False)
            sMoModel = Me.MakeListFromArray(tempMoModels, sMoModel, False)
            sMoNewest = Me.MakeListFromArray(tempMoNewest, sMoNewest, False)
            sMoActive = Me.MakeListFromArray(tempMoActive, sMoActive, False)
            sMoRemoved = Me.MakeListFromArray(tempMoRemoved, sMoRemoved, False)
            sMoAssetNum = Me.MakeListFromArray(tempMoAssetNumbers, sMoAssetNum, False)
            sMoPurchDate = Me.MakeListFromArray(tempMoPurchaseDates, sMoPurchDate, False)
            sMoCalDate = Me.MakeListFromArray(tempMoCalDates, sMoCalDate, _bShowAllReferenceDates)
            sMoDueDate = Me.MakeListFromArray(tempMoDueDates, sMoDueDate, _bShowAllReferenceDates)
            sMoTraceDoc = Me.MakeListFromArray(tempMoTraceDocs, sMoTraceDoc, False)
            sMoCalLab = Me.MakeListFromArray(tempMoCalLaboratories, sMoCalLab, False)
            sMoConnString = Me.MakeListFromArray(tempMoConnectionstrings, sMoConnString, False)
            sMoManufacturer = Me.MakeListFromArray(tempMoManufacturers, sMoManufacturer, False)
            sMoInterval = Me.MakeListFromArray(tempMoIntervals, sMoInterval, False)
            sMoIntervalUnit = Me.MakeListFromArray(tempMoIntervalUnits, sMoIntervalUnit, False)
            sMoIntervalUnitCode = Me.MakeListFromArray(tempMoIntervalUnitCodes, sMoIntervalUnitCode, False)
            sMoNote = Me.MakeListFromArray(tempMoNotes, sMoNote, False)
            sProcInstUncert = Me.MakeListFromArray(tempProcInstUncerts, sProcInstUncert, False)

            ' Module document links use the same whole-link duplicate check and "; "
            ' separator as calibrator links.
            For Each tempObj As ValleRo.BxData.RecordObj In tempMoDocLinks
                ' The comparison runs against sMoDocLinks as reset at the start of this pass, so
                ' only this switch point's module links are checked for repeats.
                If InStr("; " & sMoDocLinks & "; ", "; " & tempObj.Value.ToString() & "; ") = 0 Then
                    If sMoDocLinks.Length > 0 Then sMoDocLinks += "; "
                    sMoDocLinks += tempObj.Value.ToString()
                End If
            Next

            ' One string per field is appended for this switch point, even when the code's query
            ' returned no rows, which keeps all outer lists the same length.
            tempSRCalNames.Add(sCalName)
            tempSRCalModels.Add(sCalModel)
            tempSRCalSerNumbers.Add(sCalSerNumber)
            tempSRCalIsNewest.Add(sCalNewest)
            tempSRCalIsActive.Add(sCalActive)
            tempSRCalIsRemoved.Add(sCalRemoved)
            tempSRCalAssetNumbers.Add(sCalAssetNum)
            tempSRCalPurchaseDates.Add(sCalPurchDate)
            tempSRCalCoverFacts.Add(sCalCoverFact)
            tempSRCalCalibrationDates.Add(sCalCalDate)
            tempSRCalDueDates.Add(sCalDueDate)
            tempSRCalManufacturers.Add(sCalManufacturer)
            tempSRCalIntervals.Add(sCalInterval)
            tempSRCalIntervalUnits.Add(sCalIntervalUnits)
            tempSRCalIntervalUnitCodes.Add(sCalIntervalUnitCodes)
            tempSRCalDocLinks.Add(sCalDocLinks)
            tempSRCalTraceDocs.Add(sCalTraceDocs)
            tempSRCalHier.Add(sCalHier)
            tempSRCalNotes.Add(sCalNotes)

            tempSRMoNames.Add(sMoName)
            tempSRMoModels.Add(sMoModel)
            tempSRMoSerNumbers.Add(sMoSerNumber)
            tempSRMoIsNewest.Add(sMoNewest)
            tempSRMoIsActive.Add(sMoActive)
            tempSRMoIsRemoved.Add(sMoRemoved)
            tempSRMoAssetNumbers.Add(sMoAssetNum)
            tempSRMoPurchaseDates.Add(sMoPurchDate)
            tempSRMoCalDates.Add(sMoCalDate)
            tempSRMoDueDates.Add(sMoDueDate)
            tempSRMoDocLinks.Add(sMoDocLinks)
            tempSRMoTraceDocs.Add(sMoTraceDoc)
            tempSRMoCalLaboratories.Add(sMoCalLab)
            tempSRMoMoConnStrings.Add(sMoConnString)
            tempSRMoManufacturers.Add(sMoManufacturer)
            tempSRMoIntervals.Add(sMoInterval)
            tempSRMoIntervalUnits.Add(sMoIntervalUnit)
            tempSRMoIntervalUnitCodes.Add(sMoIntervalUnitCode)
            tempSRMoNotes.Add(sMoNote)

            tempSRProcInstUncert.Add(sProcInstUncert)

            ' Closing here, before the next pass reassigns rdr, means the reader opened in each
            ' pass is closed before the next one is opened.
            rdr.Close()
        Next

        'Add the array lists created above, to hold multiple-value fields
        switchRefs.Add(tempSRCalModels)
        ' The Add order defines the index layout of the result. Calibrator fields take positions 0
        ' to 17: models at 0 (added just above), serial numbers at 1, and so on through document
        ' links at 17. Reordering these calls shifts every later index.
        switchRefs.Add(tempSRCalSerNumbers)
        switchRefs.Add(tempSRCalIsNewest)
        switchRefs.Add(tempSRCalIsActive)
        switchRefs.Add(tempSRCalIsRemoved)
        switchRefs.Add(tempSRCalAssetNumbers)
        switchRefs.Add(tempSRCalPurchaseDates)
        switchRefs.Add(tempSRCalCoverFacts)
        switchRefs.Add(tempSRCalCalibrationDates)
        switchRefs.Add(tempSRCalDueDates)
        switchRefs.Add(tempSRCalTraceDocs)
        switchRefs.Add(tempSRCalManufacturers)
        switchRefs.Add(tempSRCalIntervals)
        switchRefs.Add(tempSRCalIntervalUnits)
        switchRefs.Add(tempSRCalIntervalUnitCodes)
        switchRefs.Add(tempSRCalHier)
        switchRefs.Add(tempSRCalNotes)
        switchRefs.Add(tempSRCalDocLinks)

        ' Module fields take positions 18 to 35, with models at 18 through document links at 35.
        ' The module block has laboratory and connection-string lists where the calibrator block
        ' has coverage factors and hierarchy, so the two blocks do not line up field for field.
        switchRefs.Add(tempSRMoModels)
        switchRefs.Add(tempSRMoSerNumbers)
        switchRefs.Add(tempSRMoIsNewest)
        switchRefs.Add(tempSRMoIsActive)
        switchRefs.Add(tempSRMoIsRemoved)
        switchRefs.Add(tempSRMoAssetNumbers)
        switchRefs.Add(tempSRMoPurchaseDates)
        switchRefs.Add(tempSRMoCalDates)
        switchRefs.Add(tempSRMoDueDates)
        switchRefs.Add(tempSRMoTraceDocs)
        switchRefs.Add(tempSRMoCalLaboratories)
        switchRefs.Add(tempSRMoMoConnStrings)
        switchRefs.Add(tempSRMoManufacturers)
        switchRefs.Add(tempSRMoIntervals)
        switchRefs.Add(tempSRMoIntervalUnits)
        switchRefs.Add(tempSRMoIntervalUnitCodes)
        switchRefs.Add(tempSRMoNotes)
        switchRefs.Add(tempSRMoDocLinks)

        ' Uncertainty is at position 36, then calibrator names at 37 and module names at 38; the
        ' names come after all the field lists rather than with their groups.
        switchRefs.Add(tempSRProcInstUncert)
        switchRefs.Add(tempSRCalNames)
        switchRefs.Add(tempSRMoNames)

        ' If the repeat code has no switch point codes, the result still holds all 39 lists, each
        ' of them empty.
        Return switchRefs
    End Function
#End Region
#End Region

End Class
