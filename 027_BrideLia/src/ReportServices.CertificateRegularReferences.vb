#If Not BW_Express Then

Option Explicit On
Option Infer Off
Option Strict On

Imports System.Drawing.Printing
Imports Telrano.Utility.Library
Imports ValleRo.Constants
Imports ValleRo.Enumerations
Imports ValleRo.Interfaces
Imports ValleRo.BxData
Imports ValtaRa.Constants
Imports Telrano.Utility
Imports System.Environment
Imports Telrano.Utility.Library.Library
Imports Telrano.Reports
Imports Telrano.Reports.Enumerations
Imports Telrano.Reports.Forms
Imports Telrano.Presentation
Imports PrivoTia.BxDataExtConstants
Imports FensaVik.BxDALQueries
Imports WelmeRex.BxDataIOConstants
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports ValtaRa

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices


#Region " Calibration Plan and Inspection Report"
    ''' <summary>
    ''' For each test point code of repeatCode, collects the calibrator and module reference data as
    ''' display strings and returns 39 ArrayLists of equal length, laid out as described at the
    ''' return. DbConnection must be open. The shared command objects get their connection and
    ''' parameters set here, so calls on one instance must not overlap. With no codes found, all 39
    ''' lists come back empty.
    ''' </summary>
    Private Function GetRegularReferencesForCertificates(ByVal repeatCode As Integer, ByVal isInputPoint As Boolean, ByVal dataConnection As ValleRo.IDataConnection) As ArrayList
        ' The letter set here becomes the prefix of the XML field names passed to GetDocumentLinks
        ' in the row loop. An input point asks for "ICAL_DOCUMENTLINKXML" and
        ' "IMOD_DOCUMENTLINKXML", and an output point for "OCAL_DOCUMENTLINKXML" and
        ' "OMOD_DOCUMENTLINKXML". One of the two branches always replaces the empty start value.
        Dim strInpOut As String = ""
        If isInputPoint Then
            strInpOut = "I"
        Else
            strInpOut = "O"
        End If
        ' Outer result, filled only after every test point code has been processed. It holds the
        ' accumulated lists, never raw row data.
        Dim retVal As New ArrayList
        ' Test point codes from the first query, in the order the reader returned them. That order
        ' fixes the index of each code's entry in every returned list, so changing the query's
        ' sort order changes which code sits at which position.
        Dim arrTestPointListInpOut As ArrayList

        ' -------------------------------------------
        ' Get the codes for Input or Output test points
        ' -------------------------------------------
        cmdGetTestPointCodes.Connection = dataConnection.DbConnection
        ' Only the repeat code is set here; isInputPoint is applied per code through ISINPUTPOINT
        ' on the references query.
        cmdGetTestPointCodes.Parameters("REPEATCODE").Value = repeatCode

        ' The reader is closed before the references command runs on the same connection, because
        ' an ADO.NET connection normally allows only one open reader at a time.
        Dim drTestPoint As IDataReader = cmdGetTestPointCodes.ExecuteReader(CommandBehavior.SingleResult)
        arrTestPointListInpOut = New ArrayList
        ' Each row adds at most one code. A query with no rows leaves the list empty, so the
        ' references loop below never runs and every returned list has no entries.
        While drTestPoint.Read
            ' Removing some verification as nested repeat code cases
            If Not IsDBNull(drTestPoint.Item("CODE")) Then
                ' Null codes are skipped. Duplicate codes are kept, and each copy produces its own
                ' entry in every returned list.
                arrTestPointListInpOut.Add(CInt(drTestPoint.Item("CODE")))
            End If
        End While
        ' Close the reader
        drTestPoint.Close()

        ' -------------------------------------------
        ' Now get the references for this test point
        ' -------------------------------------------
        Dim arrCalModelSernoAll As New ArrayList
        ' Lists ending in All live for the whole call, and each gains one joined string per test
        ' point code. Each pairs with a per-code list declared below, which gathers one column's
        ' raw values for the current code, and with a string that carries the joined text from
        ' that list into this one.
        Dim arrCalModelAll As New ArrayList
        Dim arrCalSernoAll As New ArrayList
        Dim arrCalIsNewestAll As New ArrayList
        Dim arrCalIsActiveAll As New ArrayList
        Dim arrCalRemovedAll As New ArrayList
        Dim arrCalAssetNumberAll As New ArrayList
        Dim arrCalPurchDateAll As New ArrayList
        Dim arrCalCoverFactAll As New ArrayList
        Dim arrCalCalDateAll As New ArrayList
        Dim arrCalDueDateAll As New ArrayList
        Dim arrCalTraceDocAll As New ArrayList
        Dim arrCalManufacturerAll As New ArrayList
        Dim arrCalIntervalAll As New ArrayList
        Dim arrCalIntervalUnitAll As New ArrayList
        Dim arrCalIntervalUnitCodeAll As New ArrayList
        Dim arrCalCalibHierAll As New ArrayList
        Dim arrCalNoteAll As New ArrayList
        Dim arrCalDocumentLinksAll As New ArrayList
        ' Module accumulators mirror the calibrator ones, but they add a calibration laboratory, a
        ' connection string and an uncertainty. They have no coverage factor and no hierarchy
        ' field, so the module group is one entry longer than the calibrator group.
        Dim arrModModelSernoAll As New ArrayList
        Dim arrModModelAll As New ArrayList
        Dim arrModSernoAll As New ArrayList
        Dim arrModIsNewestAll As New ArrayList
        Dim arrModIsActiveAll As New ArrayList
        Dim arrModRemovedAll As New ArrayList
        Dim arrModAssetNumberAll As New ArrayList
        Dim arrModPurchDateAll As New ArrayList
        Dim arrModCalDateAll As New ArrayList
        Dim arrModDueDateAll As New ArrayList
        Dim arrModTraceDocAll As New ArrayList
        Dim arrModCalLaboratoryAll As New ArrayList
        Dim arrModConnectionStringAll As New ArrayList
        Dim arrModManufacturerAll As New ArrayList
        Dim arrModIntervalAll As New ArrayList
        Dim arrModIntervalUnitAll As New ArrayList
        Dim arrModIntervalUnitCodeAll As New ArrayList
        Dim arrModNoteAll As New ArrayList
        Dim arrModDocumentLinksAll As New ArrayList
        Dim arrModUncertaintyAll As New ArrayList

        ' Per-code collectors: each receives one column's values across all reference rows of the
        ' current code. The collected values are joined into a single string once the reader is
        ' exhausted.
        Dim arrCalModelSerno As ArrayList
        Dim arrCalModel As ArrayList
        Dim arrCalSerno As ArrayList
        Dim arrCalIsNewest As ArrayList
        Dim arrCalIsActive As ArrayList
        Dim arrCalRemoved As ArrayList
        Dim arrCalAssetNumber As ArrayList
        Dim arrCalPurchDate As ArrayList
        Dim arrCalCoverFact As ArrayList
        Dim arrCalCalDate As ArrayList
        Dim arrCalDueDate As ArrayList
        Dim arrCalTraceDoc As ArrayList
        Dim arrCalManufacturer As ArrayList
        Dim arrCalInterval As ArrayList
        Dim arrCalIntervalUnit As ArrayList
        Dim arrCalIntervalUnitCode As ArrayList
        Dim arrCalCalibHier As ArrayList
        Dim arrCalNote As ArrayList
        Dim arrCalDocumentLinks As ArrayList
        ' Distinct calibrator codes for the current test point code. It feeds only the document
        ' link lookups and never appears in the returned lists itself.
        Dim arrCalibratorCode As ArrayList

        Dim arrModModelSerno As ArrayList
        Dim arrModModel As ArrayList
        Dim arrModSerno As ArrayList
        Dim arrModIsNewest As ArrayList
        Dim arrModIsActive As ArrayList
        Dim arrModRemoved As ArrayList
        Dim arrModAssetNumber As ArrayList
        Dim arrModPurchDate As ArrayList
        Dim arrModCalDate As ArrayList
        Dim arrModDueDate As ArrayList
        Dim arrModTraceDoc As ArrayList
        Dim arrModCalLaboratory As ArrayList
        Dim arrModConnectionString As ArrayList
        Dim arrModManufacturer As ArrayList
        Dim arrModInterval As ArrayList
        Dim arrModIntervalUnit As ArrayList
        Dim arrModIntervalUnitCode As ArrayList
        Dim arrModNote As ArrayList
        Dim arrModDocumentLinks As ArrayList
        Dim arrModUncertainty As ArrayList
        ' Distinct module codes for the current test point code, used the same way for the module
        ' document link lookups.
        Dim arrCalMCode As ArrayList

        ' Joined text per field for the current code. Each string is handed to MakeListFromArray
        ' together with its list and then overwritten by the returned value. The result is
        ' appended to the matching All list.
        Dim sCalCalModelSerno As String
        Dim sCalModel As String
        Dim sCalSerno As String
        Dim sCalIsNewest As String
        Dim sCalIsActive As String
        Dim sCalRemoved As String
        Dim sCalAssetNumber As String
        Dim sCalPurchDate As String
        Dim sCalCoverFact As String
        Dim sCalCalDate As String
        Dim sCalDueDate As String
        Dim sCalTraceDoc As String
        Dim sCalManufacturer As String
        Dim sCalInterval As String
        Dim sCalIntervalUnit As String
        Dim sCalIntervalUnitCode As String
        Dim sCalCalibHier As String
        Dim sCalNote As String
        Dim sCalDocumentLinks As String
        Dim sModModelSerno As String
        Dim sModModel As String
        Dim sModSerno As String
        Dim sModIsNewest As String
        Dim sModIsActive As String
        Dim sModRemoved As String
        Dim sModAssetNumber As String
        Dim sModPurchDate As String
        Dim sModCalDate As String
        Dim sModDueDate As String
        Dim sModTraceDoc As String
        Dim sModCalLaboratory As String
        Dim sModConnectionString As String
        Dim sModManufacturer As String
        Dim sModInterval As String
        Dim sModIntervalUnit As String
        Dim sModIntervalUnitCode As String
        Dim sModNote As String
        Dim sModDocumentLinks As String
        Dim sModUncertainty As String

        ' Declared outside the loop, so For Each reuses it as the control variable. Each element
        ' of the code list is converted to Integer as the loop reads it.
        Dim i As Integer
        ' Codes are processed in list order. Each pass runs exactly one references query and
        ' appends exactly one string to every All list, whatever the query returns.
        For Each i In arrTestPointListInpOut
            ' The references command receives this call's open connection on every pass, before
            ' its parameters are filled.
            cmdGetRegularReferencesByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)

            ' The same command object and parameters are reused for every code. Only their values
            ' change between passes, so a parameter left unset here would keep the value from the
            ' previous code.
            Dim oDbParamCode As System.Data.IDataParameter = CType(cmdGetRegularReferencesByCode.Parameters("CODE"), System.Data.IDataParameter)
            oDbParamCode.Value = i

            If isInputPoint Then
                ' The references query takes the input/output choice as 1 or 0.
                CType(cmdGetRegularReferencesByCode.Parameters("ISINPUTPOINT"), System.Data.IDataParameter).Value = 1
            Else
                CType(cmdGetRegularReferencesByCode.Parameters("ISINPUTPOINT"), System.Data.IDataParameter).Value = 0
            End If
            ' The variable that held the test point reader is reused for the references reader.
            ' The first reader was closed before the loop, and each references reader is closed at
            ' the end of its pass, so only one of them is open at a time.
            drTestPoint = cmdGetRegularReferencesByCode.ExecuteReader(CommandBehavior.SingleResult)

            ' The per-code lists and strings are reset on every pass so values from the previous
            ' test point cannot carry over into this one.
            arrCalModelSerno = New ArrayList
            arrCalModel = New ArrayList
            arrCalSerno = New ArrayList
            arrCalIsNewest = New ArrayList
            arrCalIsActive = New ArrayList
            arrCalRemoved = New ArrayList
            arrCalAssetNumber = New ArrayList
            arrCalPurchDate = New ArrayList
            arrCalCoverFact = New ArrayList
            arrCalCalDate = New ArrayList
            arrCalDueDate = New ArrayList
            arrCalTraceDoc = New ArrayList
            arrCalManufacturer = New ArrayList
            arrCalInterval = New ArrayList
            arrCalIntervalUnit = New ArrayList
            arrCalIntervalUnitCode = New ArrayList
            arrCalCalibHier = New ArrayList
            arrCalNote = New ArrayList
            arrCalDocumentLinks = New ArrayList
            arrCalibratorCode = New ArrayList

            arrModModelSerno = New ArrayList
            arrModModel = New ArrayList
            arrModSerno = New ArrayList
            arrModIsNewest = New ArrayList
            arrModIsActive = New ArrayList
            arrModRemoved = New ArrayList
            arrModAssetNumber = New ArrayList
            arrModPurchDate = New ArrayList
            arrModCalDate = New ArrayList
            arrModDueDate = New ArrayList
            arrModTraceDoc = New ArrayList
            arrModCalLaboratory = New ArrayList
            arrModConnectionString = New ArrayList
            arrModManufacturer = New ArrayList
            arrModInterval = New ArrayList
            arrModIntervalUnit = New ArrayList
            arrModIntervalUnitCode = New ArrayList
            arrModNote = New ArrayList
            arrModDocumentLinks = New ArrayList
            arrModUncertainty = New ArrayList
            arrCalMCode = New ArrayList

            sCalCalModelSerno = ""
            sCalModel = ""
            sCalSerno = ""
            sCalIsNewest = ""
            sCalIsActive = ""
            sCalRemoved = ""
            sCalAssetNumber = ""
            sCalPurchDate = ""
            sCalCoverFact = ""
            sCalCalDate = ""
            sCalDueDate = ""
            sCalTraceDoc = ""
            sCalManufacturer = ""
            sCalInterval = ""
            sCalIntervalUnit = ""
            sCalIntervalUnitCode = ""
            sCalCalibHier = ""
            sCalNote = ""
            sCalDocumentLinks = ""
            sModModelSerno = ""
            sModModel = ""
            sModSerno = ""
            sModIsNewest = ""
            sModIsActive = ""
            sModRemoved = ""
            sModAssetNumber = ""
            sModPurchDate = ""
            sModCalDate = ""
            sModDueDate = ""
            sModTraceDoc = ""
            sModCalLaboratory = ""
            sModConnectionString = ""
            sModManufacturer = ""
            sModInterval = ""
            sModIntervalUnit = ""
            sModIntervalUnitCode = ""
            sModNote = ""
            sModDocumentLinks = ""
            sModUncertainty = ""

            ' One test point code can return many rows, and everything below runs once per row.
            ' Zero rows leave every per-code list and both code lists empty.
            While drTestPoint.Read()
                If Not IsDBNull(drTestPoint.Item("CALIBRATORCODE")) Then
                    ' Keeps each calibrator code once, in first-seen order, so document links are
                    ' requested per distinct calibrator. The raw field value is stored, while
                    ' comparisons convert it with CInt.
                    If arrCalibratorCode.Count > 0 Then
                        ' Linear scan over the codes kept so far; the first match sets the flag
                        ' and leaves the loop. For example, codes 5, 7, 5 arriving on three rows
                        ' leave the list as 5, 7.
                        Dim calCodeAlreadyPresentInList As Boolean = False
                        For Each cCode As Integer In arrCalibratorCode
                            ' Each stored entry is converted to Integer by the For Each, and the
                            ' row value by CInt. A CALIBRATORCODE value that cannot be converted
                            ' to Integer raises an exception here.
                            If cCode = CInt(drTestPoint.Item("CALIBRATORCODE")) Then calCodeAlreadyPresentInList = True : Exit For
                        Next
                        ' The raw field object is stored, not the converted Integer. The scans
                        ' above and the document link loop below convert it again every time they
                        ' read it.
                        If Not calCodeAlreadyPresentInList Then arrCalibratorCode.Add(drTestPoint.Item("CALIBRATORCODE"))
                    Else
                        arrCalibratorCode.Add(drTestPoint.Item("CALIBRATORCODE"))
                    End If
                End If
                ' Module codes are de-duplicated the same way.
                If Not IsDBNull(drTestPoint.Item("CALMODULECODE")) Then
                    ' Codes come from CALMODULECODE and feed only the module document link
                    ' lookups.
                    If arrCalMCode.Count > 0 Then
                        Dim calModCodeAlreadyPresentInList As Boolean = False
                        For Each cModCode As Integer In arrCalMCode
                            If cModCode = CInt(drTestPoint.Item("CALMODULECODE")) Then calModCodeAlreadyPresentInList = True : Exit For
                        Next
                        If Not calModCodeAlreadyPresentInList Then arrCalMCode.Add(drTestPoint.Item("CALMODULECODE"))
                    Else
                        arrCalMCode.Add(drTestPoint.Item("CALMODULECODE"))
                    End If
                End If

                ' Model "X100" and serial "123" give "X100 : 123", and with one of them null only
                ' the other is used. When both are null the text is "N/A" if
                ' _bShowAllReferenceDates is set, otherwise empty. An empty text adds nothing to
                ' the model/serno or date lists.
                Dim sCalModelSerno As String = ""
                ' Exactly one branch applies to each combination of null and non-null in the model
                ' and serial columns. The last branch covers the case where both are null, and it
                ' depends on the flag.
                If Not IsDBNull(drTestPoint.Item("CAL_MODEL")) AndAlso Not IsDBNull(drTestPoint.Item("CAL_SERNO")) Then
                    sCalModelSerno = drTestPoint.Item("CAL_MODEL").ToString + " : " + drTestPoint.Item("CAL_SERNO").ToString
                ElseIf Not IsDBNull(drTestPoint.Item("CAL_MODEL")) AndAlso IsDBNull(drTestPoint.Item("CAL_SERNO")) Then
                    sCalModelSerno = drTestPoint.Item("CAL_MODEL").ToString
                ElseIf IsDBNull(drTestPoint.Item("CAL_MODEL")) AndAlso Not IsDBNull(drTestPoint.Item("CAL_SERNO")) Then
                    sCalModelSerno = drTestPoint.Item("CAL_SERNO").ToString
                ElseIf _bShowAllReferenceDates Then
                    sCalModelSerno = "N/A"
                End If

                ' Calibration and due dates are taken only from the row that first yields a given
                ' model/serno text, so each date belongs to one distinct calibrator. With
                ' _bShowAllReferenceDates off, a missing or non-date value adds nothing. The date
                ' lists can then be shorter than the model/serno list and stop lining up with it.
                If sCalModelSerno.Length > 0 AndAlso Not arrCalModelSerno.Contains(sCalModelSerno) Then
                    ' Contains compares strings exactly, so "X100 : 123" and "x100 : 123" count as
                    ' two calibrators, and both get their dates. With _bShowAllReferenceDates set,
                    ' a second row with both columns null produces "N/A" again. Contains finds it,
                    ' so that second row adds no dates.
                    arrCalModelSerno.Add(sCalModelSerno)

                    ' ToShortDateString formats with the current culture, so the date text depends
                    ' on the regional settings of the machine producing the report.
                    If Not IsDBNull(drTestPoint.Item("CAL_CALDATE")) AndAlso IsDate(drTestPoint.Item("CAL_CALDATE")) Then
                        ' IsDate is checked before CDate, so a value that cannot be read as a date
                        ' is skipped rather than raising a conversion exception.
                        arrCalCalDate.Add(CDate(drTestPoint.Item("CAL_CALDATE")).ToShortDateString)
                    ElseIf _bShowAllReferenceDates Then
                        arrCalCalDate.Add("N/A")
                    End If
                    If Not IsDBNull(drTestPoint.Item("CAL_DUEDATE")) AndAlso IsDate(drTestPoint.Item("CAL_DUEDATE")) Then
                        arrCalDueDate.Add(CDate(drTestPoint.Item("CAL_DUEDATE")).ToShortDateString)
                    ElseIf _bShowAllReferenceDates Then
                        arrCalDueDate.Add("N/A")
                    End If
                End If

                ' These fields are appended for every row, whether or not its model/serno was new
                ' above. A calibrator found on several rows contributes its values several times.
                If Not IsDBNull(drTestPoint.Item("CAL_MODEL")) Then
                    arrCalModel.Add(drTestPoint.Item("CAL_MODEL").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_SERNO")) Then
                    arrCalSerno.Add(drTestPoint.Item("CAL_SERNO").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_ISNEWEST")) Then
                    arrCalIsNewest.Add(drTestPoint.Item("CAL_ISNEWEST").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_ISACTIVE")) Then
                    arrCalIsActive.Add(drTestPoint.Item("CAL_ISACTIVE").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_REMOVED")) Then
                    arrCalRemoved.Add(drTestPoint.Item("CAL_REMOVED").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_ASSETNUMBER")) Then
                    arrCalAssetNumber.Add(drTestPoint.Item("CAL_ASSETNUMBER").ToString)
                End If
                ' Purchase dates get no "N/A" placeholder even when _bShowAllReferenceDates is
                ' set; a null or non-date value is simply left out.
                If Not IsDBNull(drTestPoint.Item("CAL_PURCHDATE")) AndAlso IsDate(drTestPoint.Item("CAL_PURCHDATE")) Then
                    arrCalPurchDate.Add(CDate(drTestPoint.Item("CAL_PURCHDATE")).ToShortDateString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_COVERFACT")) Then
                    arrCalCoverFact.Add(drTestPoint.Item("CAL_COVERFACT").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_TRACEDOC")) Then
                    arrCalTraceDoc.Add(drTestPoint.Item("CAL_TRACEDOC").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_MANUFACTURER")) Then
                    arrCalManufacturer.Add(drTestPoint.Item("CAL_MANUFACTURER").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_INTERVAL")) Then
                    arrCalInterval.Add(drTestPoint.Item("CAL_INTERVAL").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_INTERVALUNIT")) Then
                    arrCalIntervalUnit.Add(drTestPoint.Item("CAL_INTERVALUNIT").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_INTERVALUNITCODE")) Then
                    arrCalIntervalUnitCode.Add(drTestPoint.Item("CAL_INTERVALUNITCODE").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_CALIBHIER")) Then
                    arrCalCalibHier.Add(drTestPoint.Item("CAL_CALIBHIER").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("CAL_NOTE")) Then
                    arrCalNote.Add(drTestPoint.Item("CAL_NOTE").ToString)
                End If

                ' Unlike the calibrator, the module model/serno and its dates are added for every
                ' row with no duplicate check. With _bShowAllReferenceDates set, "N/A" can appear
                ' once per row.
                If Not IsDBNull(drTestPoint.Item("MOD_MODEL")) AndAlso Not IsDBNull(drTestPoint.Item("MOD_SERNO")) Then
                    ' Model "M2" and serial "9" give "M2 : 9", as for the calibrator. Two rows for
                    ' the same module therefore add "M2 : 9" twice, and the joined text repeats
                    ' it.
                    arrModModelSerno.Add(drTestPoint.Item("MOD_MODEL").ToString + " : " + drTestPoint.Item("MOD_SERNO").ToString)
                ElseIf Not IsDBNull(drTestPoint.Item("MOD_MODEL")) AndAlso IsDBNull(drTestPoint.Item("MOD_SERNO")) Then
                    arrModModelSerno.Add(drTestPoint.Item("MOD_MODEL").ToString)
                ElseIf IsDBNull(drTestPoint.Item("MOD_MODEL")) AndAlso Not IsDBNull(drTestPoint.Item("MOD_SERNO")) Then
                    arrModModelSerno.Add(drTestPoint.Item("MOD_SERNO").ToString)
                ElseIf _bShowAllReferenceDates Then
                    arrModModelSerno.Add("N/A")
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_MODEL")) Then
                    arrModModel.Add(drTestPoint.Item("MOD_MODEL").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_SERNO")) Then
                    arrModSerno.Add(drTestPoint.Item("MOD_SERNO").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_ISNEWEST")) Then
                    arrModIsNewest.Add(drTestPoint.Item("MOD_ISNEWEST").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_ISACTIVE")) Then
                    arrModIsActive.Add(drTestPoint.Item("MOD_ISACTIVE").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_REMOVED")) Then
                    arrModRemoved.Add(drTestPoint.Item("MOD_REMOVED").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_ASSETNUMBER")) Then
                    arrModAssetNumber.Add(drTestPoint.Item("MOD_ASSETNUMBER").ToString)
                End If
                ' As for the calibrator, module purchase dates get no "N/A" placeholder when
                ' _bShowAllReferenceDates is set.
                If Not IsDBNull(drTestPoint.Item("MOD_PURCHDATE")) AndAlso IsDate(drTestPoint.Item("MOD_PURCHDATE")) Then
                    arrModPurchDate.Add(CDate(drTestPoint.Item("MOD_PURCHDATE")).ToShortDateString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_CALDATE")) AndAlso IsDate(drTestPoint.Item("MOD_CALDATE")) Then
                    ' With _bShowAllReferenceDates set, each row adds exactly one entry here, one
                    ' to the due date list and one to the module model/serno list, so these lists
                    ' line up row for row. With the flag off, any of them can skip a row.
                    arrModCalDate.Add(CDate(drTestPoint.Item("MOD_CALDATE")).ToShortDateString)
                ElseIf _bShowAllReferenceDates Then
                    arrModCalDate.Add("N/A")
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_DUEDATE")) AndAlso IsDate(drTestPoint.Item("MOD_DUEDATE")) Then
                    arrModDueDate.Add(CDate(drTestPoint.Item("MOD_DUEDATE")).ToShortDateString)
                ElseIf _bShowAllReferenceDates Then
                    arrModDueDate.Add("N/A")
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_TRACEDOC")) Then
                    arrModTraceDoc.Add(drTestPoint.Item("MOD_TRACEDOC").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_CALLABORATORY")) Then
                    arrModCalLaboratory.Add(drTestPoint.Item("MOD_CALLABORATORY").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_CONNECTIONSTRING")) Then
                    arrModConnectionString.Add(drTestPoint.Item("MOD_CONNECTIONSTRING").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_MANUFACTURER")) Then
                    arrModManufacturer.Add(drTestPoint.Item("MOD_MANUFACTURER").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_INTERVAL")) Then
                    arrModInterval.Add(drTestPoint.Item("MOD_INTERVAL").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_INTERVALUNIT")) Then
                    arrModIntervalUnit.Add(drTestPoint.Item("MOD_INTERVALUNIT").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_INTERVALUNITCODE")) Then
                    arrModIntervalUnitCode.Add(drTestPoint.Item("MOD_INTERVALUNITCODE").ToString)
                End If
                If Not IsDBNull(drTestPoint.Item("MOD_NOTE")) Then
                    arrModNote.Add(drTestPoint.Item("MOD_NOTE").ToString)
                End If
                ' This column name has no MOD_ prefix, unlike the other module columns read here,
                ' so renaming module columns in the query has to treat it separately.
                If Not IsDBNull(drTestPoint.Item("MODULEUNCERTAINTY")) Then
                    arrModUncertainty.Add(drTestPoint.Item("MODULEUNCERTAINTY").ToString)
                End If

                ' This lookup sits inside the row loop, so after each row every calibrator code
                ' gathered so far is queried again. Three rows for one calibrator give three calls
                ' for it and three copies of its links in arrCalDocumentLinks. The join after the
                ' row loop keeps one copy of each.
                Dim nIdx As Integer = 0
                ' Each stored code is converted to Integer as nIdx. The result of GetDocumentLinks
                ' is cast to ICollection, and its items must be RecordObj instances, because the
                ' join after the row loop reads them as RecordObj and would fail on any other
                ' type.
                For Each nIdx In arrCalibratorCode
                    arrCalDocumentLinks.AddRange(CType(Me.GetDocumentLinks(nIdx, ValtaRa.Constants.ParentTypes.Calibrator, _
                        "Calibration.Calibration_Points_in_Colums.Process_Instruments", strInpOut + "CAL_DOCUMENTLINKXML", _
                        dataConnection), ICollection))
                Next

                nIdx = 0
                ' Module codes follow the same pattern with ParentTypes.CALMODULE and the MOD_
                ' field name. They are also queried again on every row, and their repeats are
                ' removed by the module join.
                For Each nIdx In arrCalMCode
                    arrModDocumentLinks.AddRange(CType(Me.GetDocumentLinks(nIdx, ValtaRa.Constants.ParentTypes.CALMODULE, _
                        "Calibration.Calibration_Points_in_Colums.Process_Instruments", strInpOut + "MOD_DOCUMENTLINKXML", _
                        dataConnection), ICollection))
                Next

            End While
            ' Only the model/serno and date lists pass _bShowAllReferenceDates; all other lists
            ' always pass False.
            sCalCalModelSerno = MakeListFromArray(arrCalModelSerno, sCalCalModelSerno, _bShowAllReferenceDates)
            ' The string passed with each list is still empty at this point for every field,
            ' because all strings were reset at the start of the pass.
            sCalModel = MakeListFromArray(arrCalModel, sCalModel, False)
            sCalSerno = MakeListFromArray(arrCalSerno, sCalSerno, False)
            sCalIsNewest = MakeListFromArray(arrCalIsNewest, sCalIsNewest, False)
            sCalIsActive = MakeListFromArray(arrCalIsActive, sCalIsActive, False)
            sCalRemoved = MakeListFromArray(arrCalRemoved, sCalRemoved, False)
            sCalAssetNumber = MakeListFromArray(arrCalAssetNumber, sCalAssetNumber, False)
            sCalPurchDate = MakeListFromArray(arrCalPurchDate, sCalPurchDate, False)
            sCalCoverFact = MakeListFromArray(arrCalCoverFact, sCalCoverFact, False)
            sCalCalDate = MakeListFromArray(arrCalCalDate, sCalCalDate, _bShowAllReferenceDates)
            sCalDueDate = MakeListFromArray(arrCalDueDate, sCalDueDate, _bShowAllReferenceDates)
            sCalTraceDoc = MakeListFromArray(arrCalTraceDoc, sCalTraceDoc, False)
            sCalManufacturer = MakeListFromArray(arrCalManufacturer, sCalManufacturer, False)
            sCalInterval = MakeListFromArray(arrCalInterval, sCalInterval, False)
            sCalIntervalUnit = MakeListFromArray(arrCalIntervalUnit, sCalIntervalUnit, False)
            sCalIntervalUnitCode = MakeListFromArray(arrCalIntervalUnitCode, sCalIntervalUnitCode, False)
            sCalCalibHier = MakeListFromArray(arrCalCalibHier, sCalCalibHier, False)
            sCalNote = MakeListFromArray(arrCalNote, sCalNote, False)
            ' Holds the link texts already written for this code. With links "a.pdf", "", "b.pdf",
            ' "a.pdf", the loop gives "a.pdf; b.pdf": the empty link and the repeat are skipped.
            Dim arrCalLinksJoined As New ArrayList
            ' ToString is called on each link's Value, so Value must not be Nothing.
            For Each ro As RecordObj In arrCalDocumentLinks
                ' Each link is compared case-sensitively for equality with the links already
                ' joined, so "a.pdf" is still added when "data.pdf" is already joined.
                If ro.Value.ToString.Length > 0 AndAlso Not arrCalLinksJoined.Contains(ro.Value.ToString) Then
                    arrCalLinksJoined.Add(ro.Value.ToString)
                    ' The separator is written in front of every link except the first, so the
                    ' result has no leading or trailing "; ".
                    If sCalDocumentLinks.Length > 0 Then sCalDocumentLinks &= "; "
                    sCalDocumentLinks &= ro.Value.ToString
                End If
            Next
            ' The module model/serno list was never de-duplicated, so whatever MakeListFromArray
            ' does with repeats decides whether the module text shows the same module more than
            ' once.
            sModModelSerno = MakeListFromArray(arrModModelSerno, sModModelSerno, _bShowAllReferenceDates)
            sModModel = MakeListFromArray(arrModModel, sModModel, False)
            sModSerno = MakeListFromArray(arrModSerno, sModSerno, False)
            sModIsNewest = MakeListFromArray(arrModIsNewest, sModIsNewest, False)
            sModIsActive = MakeListFromArray(arrModIsActive, sModIsActive, False)
            sModRemoved = MakeListFromArray(arrModRemoved, sModRemoved, False)
            sModAssetNumber = MakeListFromArray(arrModAssetNumber, sModAssetNumber, False)
            sModPurchDate = MakeListFromArray(arrModPurchDate, sModPurchDate, False)
            sModCalDate = MakeListFromArray(arrModCalDate, sModCalDate, _bShowAllReferenceDates)
            sModDueDate = MakeListFromArray(arrModDueDate, sModDueDate, _bShowAllReferenceDates)
            sModTraceDoc = MakeListFromArray(arrModTraceDoc, sModTraceDoc, False)
            sModCalLaboratory = MakeListFromArray(arrModCalLaboratory, sModCalLaboratory, False)
            sModConnectionString = MakeListFromArray(arrModConnectionString, sModConnectionString, False)
            sModManufacturer = MakeListFromArray(arrModManufacturer, sModManufacturer, False)
            sModInterval = MakeListFromArray(arrModInterval, sModInterval, False)
            sModIntervalUnit = MakeListFromArray(arrModIntervalUnit, sModIntervalUnit, False)
            sModIntervalUnitCode = MakeListFromArray(arrModIntervalUnitCode, sModIntervalUnitCode, False)
            sModNote = MakeListFromArray(arrModNote, sModNote, False)
            sModUncertainty = MakeListFromArray(arrModUncertainty, sModUncertainty, False)
            ' The module join keeps its own list of seen links. A link attached to both a
            ' calibrator and a module therefore appears in both joined strings.
            Dim arrModLinksJoined As New ArrayList
            For Each ro As RecordObj In arrModDocumentLinks
                If ro.Value.ToString.Length > 0 AndAlso Not arrModLinksJoined.Contains(ro.Value.ToString) Then
                    arrModLinksJoined.Add(ro.Value.ToString)
                    If sModDocumentLinks.Length > 0 Then sModDocumentLinks &= "; "
                    sModDocumentLinks &= ro.Value.ToString
                End If
            Next

            ' Every list gets exactly one entry per test point code, even an empty string when the
            ' code returned no rows. So index k in each list always refers to the k-th code from
            ' the first query.
            arrCalModelSernoAll.Add(sCalCalModelSerno)
            ' The order of these Adds inside the loop does not matter. Only the order in which the
            ' All lists are placed into retVal after the loop fixes their positions.
            arrCalModelAll.Add(sCalModel)
            arrCalSernoAll.Add(sCalSerno)
            arrCalIsNewestAll.Add(sCalIsNewest)
            arrCalIsActiveAll.Add(sCalIsActive)
            arrCalRemovedAll.Add(sCalRemoved)
            arrCalAssetNumberAll.Add(sCalAssetNumber)
            arrCalPurchDateAll.Add(sCalPurchDate)
            arrCalCoverFactAll.Add(sCalCoverFact)
            arrCalCalDateAll.Add(sCalCalDate)
            arrCalDueDateAll.Add(sCalDueDate)
            arrCalTraceDocAll.Add(sCalTraceDoc)
            arrCalManufacturerAll.Add(sCalManufacturer)
            arrCalIntervalAll.Add(sCalInterval)
            arrCalIntervalUnitAll.Add(sCalIntervalUnit)
            arrCalIntervalUnitCodeAll.Add(sCalIntervalUnitCode)
            arrCalCalibHierAll.Add(sCalCalibHier)
            arrCalNoteAll.Add(sCalNote)
            arrCalDocumentLinksAll.Add(sCalDocumentLinks)

            arrModModelSernoAll.Add(sModModelSerno)
            arrModModelAll.Add(sModModel)
            arrModSernoAll.Add(sModSerno)
            arrModIsNewestAll.Add(sModIsNewest)
            arrModIsActiveAll.Add(sModIsActive)
            arrModRemovedAll.Add(sModRemoved)
            arrModAssetNumberAll.Add(sModAssetNumber)
            arrModPurchDateAll.Add(sModPurchDate)
            arrModCalDateAll.Add(sModCalDate)
            arrModDueDateAll.Add(sModDueDate)
            arrModTraceDocAll.Add(sModTraceDoc)
            arrModCalLaboratoryAll.Add(sModCalLaboratory)
            arrModConnectionStringAll.Add(sModConnectionString)
            arrModManufacturerAll.Add(sModManufacturer)
            arrModIntervalAll.Add(sModInterval)
            arrModIntervalUnitAll.Add(sModIntervalUnit)
            arrModIntervalUnitCodeAll.Add(sModIntervalUnitCode)
            arrModNoteAll.Add(sModNote)
            arrModDocumentLinksAll.Add(sModDocumentLinks)
            arrModUncertaintyAll.Add(sModUncertainty)
            ' Closing here frees the connection for the next code's ExecuteReader.
            drTestPoint.Close()
        Next
        ' Callers read the result by position. Positions 0 to 17 are the calibrator lists, 18 to
        ' 36 the module lists, 37 the calibrator model/serno list and 38 the module model/serno
        ' list. Adding, removing or reordering any Add here shifts every later index.
        retVal.Add(arrCalModelAll)
        retVal.Add(arrCalSernoAll)
        retVal.Add(arrCalIsNewestAll)
        retVal.Add(arrCalIsActiveAll)
        retVal.Add(arrCalRemovedAll)
        retVal.Add(arrCalAssetNumberAll)
        retVal.Add(arrCalPurchDateAll)
        retVal.Add(arrCalCoverFactAll)
        retVal.Add(arrCalCalDateAll)
        retVal.Add(arrCalDueDateAll)
        retVal.Add(arrCalTraceDocAll)
        retVal.Add(arrCalManufacturerAll)
        retVal.Add(arrCalIntervalAll)
        retVal.Add(arrCalIntervalUnitAll)
        retVal.Add(arrCalIntervalUnitCodeAll)
        retVal.Add(arrCalCalibHierAll)
        retVal.Add(arrCalNoteAll)
        retVal.Add(arrCalDocumentLinksAll)

        retVal.Add(arrModModelAll)
        retVal.Add(arrModSernoAll)
        retVal.Add(arrModIsNewestAll)
        retVal.Add(arrModIsActiveAll)
        retVal.Add(arrModRemovedAll)
        retVal.Add(arrModAssetNumberAll)
        retVal.Add(arrModPurchDateAll)
        retVal.Add(arrModCalDateAll)
        retVal.Add(arrModDueDateAll)
        retVal.Add(arrModTraceDocAll)
        retVal.Add(arrModCalLaboratoryAll)
        retVal.Add(arrModConnectionStringAll)
        retVal.Add(arrModManufacturerAll)
        retVal.Add(arrModIntervalAll)
        retVal.Add(arrModIntervalUnitAll)
        retVal.Add(arrModIntervalUnitCodeAll)
        retVal.Add(arrModNoteAll)
        retVal.Add(arrModDocumentLinksAll)
        retVal.Add(arrModUncertaintyAll)

        ' The two combined model/serno lists come after every other list, so they do not sit
        ' beside the model and serial lists of their own group. A caller that walks a group by
        ' index range must fetch them separately.
        retVal.Add(arrCalModelSernoAll)
        retVal.Add(arrModModelSernoAll)

        ' Each element of retVal is itself an ArrayList whose items are strings. A caller has to
        ' cast twice: the outer element to ArrayList and each item to String.
        Return retVal

    End Function


#End Region ' Calibration Plan and Inspection Report

End Class

#End If
