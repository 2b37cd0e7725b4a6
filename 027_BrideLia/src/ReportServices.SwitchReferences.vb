' Collects, for one switch test point, the calibrators and modules recorded as references for its
' set or reset point, and returns them as flat report fields. A single query is read row by row
' into per-attribute lists, with calibrator and module codes kept once each. Document links are
' then fetched per distinct code, each list is folded into one string, and every string becomes a
' RecordObj whose field name starts with SET or RESET. The class fields _bSwitch and
' _bShowAllReferenceDates decide whether the query runs at all and whether missing identifications
' and dates appear as N/A. Exceptions inside either stage are caught and dropped, so callers get
' records with empty values instead of an error.
Option Strict Off
Option Explicit On
Imports BrideLia.DataAccess
Imports SelsaRel
Imports ValleRo
Imports ValleRo.BxData
Imports AldeNex
Imports FensaVikCN
Imports BxLibCS.Util
Imports BxLibCS.Data
Imports System.Collections.Generic
Imports WelmeRexExt
Imports ElreTix
Imports PrivoTia
Imports System.Data.OleDb
Imports ValtaRa.BxData

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements IReportServices

#Region " Extercal Functions "

    ''' <summary>
    ''' Returns one RecordObj per report field in a fixed order: calibrator fields, then module
    ''' fields, then module uncertainty. isSetPoint drives both the ISSETPOINT query parameter and
    ''' the SET or RESET prefix on every field name, so the same report group can hold both point
    ''' kinds side by side. When _bSwitch is False the query is skipped, but the records are still
    ''' built and each holds an empty string.
    ''' </summary>
    Public Function GetSwitchReferences( _
     ByVal dataConnection As IDataConnection, _
     ByVal testPointCode As Integer, _
     ByVal isSetPoint As Boolean) _
      As RecordObj()

        ' tempstring prefixes every output field name and the document-link field name handed to
        ' GetDocumentLinks. For example, isSetPoint False turns CAL_MODEL into the field
        ' RESETCAL_MODEL.
        Dim tempstring As String = ""
        If isSetPoint = True Then
            tempstring = "SET"
        Else
            tempstring = "RESET"
        End If

        ' Untyped list of RecordObj that is filled by the second Try block and converted to a
        ' typed array at the end.
        Dim resultList As New ArrayList()

        'calibrator arrays
        Dim calibratorArray As ArrayList = New ArrayList()
        ' calibratorArray holds distinct calibrator codes for the link lookup. modelArray through
        ' noteArray each gain one entry per row whose column is not null, with repeats kept, so
        ' their positions line up neither with the calibrator identifications nor with one
        ' another.
        Dim modelArray As ArrayList = New ArrayList()
        Dim serialArray As ArrayList = New ArrayList()
        Dim isNewestArray As ArrayList = New ArrayList()
        Dim isActiveArray As ArrayList = New ArrayList()
        Dim isRemovedArray As ArrayList = New ArrayList()
        Dim assetArray As ArrayList = New ArrayList()
        Dim purchDateArray As ArrayList = New ArrayList()
        Dim coverageFactArray As ArrayList = New ArrayList()
        ' calDateArray and dueDateArray are filled once per new calibrator identification, not
        ' once per row. With _bShowAllReferenceDates on, each gets exactly one entry per
        ' identification (a date or N/A), so both stay parallel to alreadyDoneList.
        Dim calDateArray As ArrayList = New ArrayList()
        Dim dueDateArray As ArrayList = New ArrayList()
        Dim traceDocsArray As ArrayList = New ArrayList()
        Dim manufacturerArray As ArrayList = New ArrayList()
        Dim intervalArray As ArrayList = New ArrayList()
        Dim intervalUnitArray As ArrayList = New ArrayList()
        Dim intervalUnitCodeArray As ArrayList = New ArrayList()
        Dim calibHierarchyArray As ArrayList = New ArrayList()
        Dim noteArray As ArrayList = New ArrayList()
        ' Receives the RecordObj entries returned by GetDocumentLinks for every distinct
        ' calibrator code, before duplicates are removed.
        Dim calDocumentLinkArray As ArrayList = New ArrayList()

        'dehumidifier arrays
        Dim dehumidifierArray As ArrayList = New ArrayList()
        ' Unlike the calibrator identification list, this one is appended on every row without a
        ' duplicate check.
        Dim dehumidIdentificationArray As ArrayList = New ArrayList()
        Dim dehumidModelArray As ArrayList = New ArrayList()
        Dim dehumidSerialArray As ArrayList = New ArrayList()
        Dim dehumidIsNewestArray As ArrayList = New ArrayList()
        Dim dehumidIsActiveArray As ArrayList = New ArrayList()
        Dim dehumidIsRemovedArray As ArrayList = New ArrayList()
        Dim dehumidAssetArray As ArrayList = New ArrayList()
        Dim dehumidPurchDateArray As ArrayList = New ArrayList()
        Dim dehumidCalDateArray As ArrayList = New ArrayList()
        Dim dehumidDueDateArray As ArrayList = New ArrayList()
        Dim dehumidTraceDocsArray As ArrayList = New ArrayList()
        Dim dehumidLaboratoryArray As ArrayList = New ArrayList()
        Dim dehumidConnectionStringArray As ArrayList = New ArrayList()
        Dim dehumidManufacturerArray As ArrayList = New ArrayList()
        Dim dehumidIntervalArray As ArrayList = New ArrayList()
        Dim dehumidIntervalUnitArray As ArrayList = New ArrayList()
        Dim dehumidIntervalUnitCodeArray As ArrayList = New ArrayList()
        Dim dehumidNoteArray As ArrayList = New ArrayList()
        Dim dehumidDocumentLinkArray As ArrayList = New ArrayList()

        'module arrays
        Dim moduleUncertaintyArray As ArrayList = New ArrayList()

        ' Each Set string starts empty and is only replaced once the read loop and link lookups
        ' finish. If anything throws before folding starts, every field is reported as an empty
        ' string.
        Dim calibratorSet As String = ""
        Dim calModelSet As String = ""
        Dim calSerialSet As String = ""
        Dim isNewestCalSet As String = ""
        Dim isActiveCalSet As String = ""
        Dim isRemovedCalSet As String = ""
        Dim assetSet As String = ""
        Dim purchDateSet As String = ""
        Dim coverageFactSet As String = ""
        Dim calDateSet As String = ""
        Dim dueDateSet As String = ""
        Dim traceDocsSet As String = ""
        Dim calManufacturerSet As String = ""
        Dim calIntervalSet As String = ""
        Dim calIntervalUnitSet As String = ""
        Dim calIntervalUnitCodeSet As String = ""
        Dim calibHierarchySet As String = ""
        Dim notesSet As String = ""
        Dim calDocumentLinkSet As String = ""

        ' Receives the folded module identifications and becomes the MOD_MODULES value.
        Dim dehumidModuleSet As String = ""
        Dim dehumidModelSet As String = ""
        Dim dehumidSerialSet As String = ""
        Dim dehumidIsNewestSet As String = ""
        Dim dehumidIsActiveSet As String = ""
        Dim dehumidIsRemovedSet As String = ""
        Dim dehumidAssetSet As String = ""
        Dim dehumidPurchDateSet As String = ""
        Dim dehumidCalDateSet As String = ""
        Dim dehumidDueDateSet As String = ""
        Dim dehumidTraceDocsSet As String = ""
        Dim dehumidLaboratorySet As String = ""
        Dim dehumidConnectionStringSet As String = ""
        Dim dehumidManufacturerSet As String = ""
        Dim dehumidIntervalSet As String = ""
        Dim dehumidIntervalUnitSet As String = ""
        Dim dehumidIntervalUnitCodeSet As String = ""
        Dim dehumidNotesSet As String = ""
        Dim dehumidDocumentLinkSet As String = ""

        Dim moduleUncertaintySet As String = ""

        ' Declared outside the Try so the reader can still be closed after both Try blocks have
        ' run.
        Dim dataReader As IDataReader = Nothing

        ' alreadyDoneList holds each distinct calibrator identification string in first-seen
        ' order. It becomes the CAL_CALIBRATORS value; calibratorArray is used only for document
        ' links.
        Dim alreadyDoneList As ArrayList = New ArrayList
        Dim serialNumberSet As String

        Try
            ' _bSwitch gates the whole query. When it is False, nothing below runs, dataReader
            ' stays Nothing and every list stays empty.
            If _bSwitch = True Then

                ' The shared command is handed the caller's DbConnection, with Nothing as the
                ' second argument, on every call and before its parameters are set.
                cmdGetSwitchReferencesByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)

                ' CODE selects the test point whose references are read.
                CType(cmdGetSwitchReferencesByCode.Parameters("CODE"), IDataParameter).Value = testPointCode

                ' ISSETPOINT is sent as the integer 1 or 0 instead of a Boolean.
                If isSetPoint = True Then
                    CType(cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT"), IDataParameter).Value = 1
                Else
                    CType(cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT"), IDataParameter).Value = 0
                End If

                ' SingleResult limits the reader to the first result set. Each row may carry
                ' calibrator columns, module columns or both, and either side may be null.
                dataReader = cmdGetSwitchReferencesByCode.ExecuteReader(CommandBehavior.SingleResult)

                While dataReader.Read

                    ' Distinct calibrator codes are gathered by a linear search through
                    ' calibratorArray; codes 5, 7, 5 across three rows end as 5, 7. The Count
                    ' check only skips the search on an empty list, where it could find nothing
                    ' anyway.
                    If Not IsDBNull(dataReader.Item("CALIBRATORCODE")) Then
                        If calibratorArray.Count > 0 Then
                            Dim alreadyDone As Boolean = False
                            ' Each stored Object is narrowed to Integer by the typed loop
                            ' variable, which Option Strict Off allows.
                            For Each calibratorCode As Integer In calibratorArray
                                If calibratorCode = CInt(dataReader.Item("CALIBRATORCODE")) Then
                                    alreadyDone = True
                                    Exit For
                                End If
                            Next
                            If alreadyDone = False Then
                                calibratorArray.Add(dataReader.Item("CALIBRATORCODE"))
                            End If
                        Else
                            calibratorArray.Add(dataReader.Item("CALIBRATORCODE"))
                        End If
                    End If

                    ' The same linear duplicate check for module codes; these codes later drive
                    ' the module document-link lookup.
                    If Not IsDBNull(dataReader.Item("CALMODULECODE")) Then
                        If dehumidifierArray.Count > 0 Then
                            Dim alreadyDone As Boolean = False
                            For Each dehumidifierCode As Integer In dehumidifierArray
                                If dehumidifierCode = CInt(dataReader.Item("CALMODULECODE")) Then
                                    alreadyDone = True
                                    Exit For
                                End If
                            Next
                            If alreadyDone = False Then
                                dehumidifierArray.Add(dataReader.Item("CALMODULECODE"))
                            End If
                        Else
                            dehumidifierArray.Add(dataReader.Item("CALMODULECODE"))
                        End If
                    End If


                    ' Reset on every row so that an identification from the previous row cannot
                    ' carry over.
                    serialNumberSet = ""

                    ' The identification is model and serial joined with " : ", or whichever one
                    ' is present: M1 with S1 gives "M1 : S1", and M1 alone gives "M1". When both
                    ' are null, the row gets "N/A" only if _bShowAllReferenceDates is on.
                    ' Otherwise the string stays empty, and the row adds no identification and no
                    ' dates.
                    If Not IsDBNull(dataReader.Item("CAL_MODEL")) _
                     AndAlso Not IsDBNull(dataReader.Item("CAL_SERNO")) Then
                        serialNumberSet = dataReader.Item("CAL_MODEL").ToString() _
                         + " : " _
                         + dataReader.Item("CAL_SERNO").ToString()
                    ElseIf (Not IsDBNull(dataReader.Item("CAL_MODEL"))) _
                     AndAlso (IsDBNull(dataReader.Item("CAL_SERNO"))) Then
                        serialNumberSet = dataReader.Item("CAL_MODEL").ToString()

                    ElseIf (IsDBNull(dataReader.Item("CAL_MODEL"))) _
                     AndAlso (Not IsDBNull(dataReader.Item("CAL_SERNO"))) Then
                        serialNumberSet = dataReader.Item("CAL_SERNO").ToString()
                    ElseIf _bShowAllReferenceDates = True Then
                        serialNumberSet = "N/A"
                    End If

                    ' Only the first row for each identification adds dates. Two rows with "M1 :
                    ' S1" add one calibration date and one due date, and the second row's dates
                    ' are ignored even if they differ. Because "N/A" is itself an identification,
                    ' rows lacking both model and serial contribute dates only once.
                    If serialNumberSet.Length > 0 Then
                        If Not alreadyDoneList.Contains(serialNumberSet) Then
                            alreadyDoneList.Add(serialNumberSet)
                            ' A date is recorded only when the value is not null and IsDate
                            ' accepts it. ToShortDateString then formats it in the current
                            ' culture. With _bShowAllReferenceDates off, a missing date is simply
                            ' skipped, so later dates shift one place relative to alreadyDoneList.
                            If (Not IsDBNull(dataReader.Item("CAL_CALDATE"))) _
                             AndAlso IsDate(dataReader.Item("CAL_CALDATE")) Then
                                calDateArray.Add(CDate(dataReader.Item("CAL_CALDATE")).ToShortDateString())
                            ElseIf _bShowAllReferenceDates = True Then
                                calDateArray.Add("N/A")
                            End If
                            If (Not IsDBNull(dataReader.Item("CAL_DUEDATE"))) _
                             AndAlso IsDate(dataReader.Item("CAL_DUEDATE")) Then
                                dueDateArray.Add(CDate(dataReader.Item("CAL_DUEDATE")).ToShortDateString())
                            ElseIf _bShowAllReferenceDates = True Then
                                dueDateArray.Add("N/A")
                            End If
                        End If
                    End If

                    ' The remaining calibrator columns are appended on every row, repeats
                    ' included. Null values are skipped without a placeholder.
                    If Not IsDBNull(dataReader.Item("CAL_MODEL")) Then
                        modelArray.Add(dataReader.Item("CAL_MODEL").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_SERNO")) Then
                        serialArray.Add(dataReader.Item("CAL_SERNO").ToString())
                    End If

                    ' Flag columns are stored through ToString, so their text is whatever the
                    ' provider's value type prints, not a normalised Yes or No.
                    If Not IsDBNull(dataReader.Item("CAL_ISNEWEST")) Then
                        isNewestArray.Add(dataReader.Item("CAL_ISNEWEST").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_ISACTIVE")) Then
                        isActiveArray.Add(dataReader.Item("CAL_ISACTIVE").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_REMOVED")) Then
                        isRemovedArray.Add(dataReader.Item("CAL_REMOVED").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_ASSETNUMBER")) Then
                        assetArray.Add(dataReader.Item("CAL_ASSETNUMBER").ToString())
                    End If

                    ' Purchase dates never get an N/A placeholder, unlike calibration and due
                    ' dates. A value that is not a date is dropped.
                    If Not IsDBNull(dataReader.Item("CAL_PURCHDATE")) _
                     AndAlso IsDate(dataReader.Item("CAL_PURCHDATE")) Then
                        purchDateArray.Add(CDate(dataReader.Item("CAL_PURCHDATE")).ToShortDateString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_COVERFACT")) Then
                        coverageFactArray.Add(dataReader.Item("CAL_COVERFACT").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_TRACEDOC")) Then
                        traceDocsArray.Add(dataReader.Item("CAL_TRACEDOC").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_MANUFACTURER")) Then
                        manufacturerArray.Add(dataReader.Item("CAL_MANUFACTURER").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_INTERVAL")) Then
                        intervalArray.Add(dataReader.Item("CAL_INTERVAL").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_INTERVALUNIT")) Then
                        intervalUnitArray.Add(dataReader.Item("CAL_INTERVALUNIT").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_INTERVALUNITCODE")) Then
                        intervalUnitCodeArray.Add(dataReader.Item("CAL_INTERVALUNITCODE").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_CALIBHIER")) Then
                        calibHierarchyArray.Add(dataReader.Item("CAL_CALIBHIER").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("CAL_NOTE")) Then
                        noteArray.Add(dataReader.Item("CAL_NOTE").ToString())
                    End If

                    ' Dehumidifiers

                    If Not IsDBNull(dataReader.Item("MOD_MODEL")) _
                     AndAlso Not IsDBNull(dataReader.Item("MOD_SERNO")) Then
                        ' Module identification follows the same model-and-serial rules as
                        ' calibrators but is appended on every row without a duplicate check. A
                        ' module seen on three rows therefore appears three times.
                        dehumidIdentificationArray.Add(dataReader.Item("MOD_MODEL").ToString() _
                         + " : " + dataReader.Item("MOD_SERNO").ToString())
                    ElseIf Not IsDBNull(dataReader.Item("MOD_MODEL")) _
                     AndAlso IsDBNull(dataReader.Item("MOD_SERNO")) Then
                        dehumidIdentificationArray.Add(dataReader.Item("MOD_MODEL").ToString())
                    ElseIf IsDBNull(dataReader.Item("MOD_MODEL")) _
                     AndAlso Not IsDBNull(dataReader.Item("MOD_SERNO")) Then
                        dehumidIdentificationArray.Add(dataReader.Item("MOD_SERNO").ToString())
                    ElseIf _bShowAllReferenceDates = True Then
                        dehumidIdentificationArray.Add("N/A")
                    End If

                    ' As for calibrators, these module columns gain one entry per non-null row,
                    ' with repeats kept.
                    If Not IsDBNull(dataReader.Item("MOD_MODEL")) Then
                        dehumidModelArray.Add(dataReader.Item("MOD_MODEL").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_SERNO")) Then
                        dehumidSerialArray.Add(dataReader.Item("MOD_SERNO").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_ISNEWEST")) Then
                        dehumidIsNewestArray.Add(dataReader.Item("MOD_ISNEWEST").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_ISACTIVE")) Then
                        dehumidIsActiveArray.Add(dataReader.Item("MOD_ISACTIVE").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_REMOVED")) Then
                        dehumidIsRemovedArray.Add(dataReader.Item("MOD_REMOVED").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_ASSETNUMBER")) Then
                        dehumidAssetArray.Add(dataReader.Item("MOD_ASSETNUMBER").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_PURCHDATE")) _
                     AndAlso IsDate(dataReader.Item("MOD_PURCHDATE")) Then
                        dehumidPurchDateArray.Add(CDate(dataReader.Item("MOD_PURCHDATE")).ToShortDateString())
                    End If

                    ' Module calibration and due dates are also appended per row, not per new
                    ' identification. With the flag on, the identification, calibration date and
                    ' due date lists each grow by exactly one per row and stay aligned.
                    If Not IsDBNull(dataReader.Item("MOD_CALDATE")) _
                     AndAlso IsDate(dataReader.Item("MOD_CALDATE")) Then
                        dehumidCalDateArray.Add(CDate(dataReader.Item("MOD_CALDATE")).ToShortDateString())
                    ElseIf _bShowAllReferenceDates = True Then
                        dehumidCalDateArray.Add("N/A")
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_DUEDATE")) _
                     AndAlso IsDate(dataReader.Item("MOD_DUEDATE")) Then
                        dehumidDueDateArray.Add(CDate(dataReader.Item("MOD_DUEDATE")).ToShortDateString())
                    ElseIf _bShowAllReferenceDates = True Then
                        dehumidDueDateArray.Add("N/A")
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_TRACEDOC")) Then
                        dehumidTraceDocsArray.Add(dataReader.Item("MOD_TRACEDOC").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_CALLABORATORY")) Then
                        dehumidLaboratoryArray.Add(dataReader.Item("MOD_CALLABORATORY").ToString())
                    End If

                    ' Connection strings are collected only as text for the report field; nothing
                    ' here opens them.
                    If Not IsDBNull(dataReader.Item("MOD_CONNECTIONSTRING")) Then
                        dehumidConnectionStringArray.Add(dataReader.Item("MOD_CONNECTIONSTRING").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_MANUFACTURER")) Then
                        dehumidManufacturerArray.Add(dataReader.Item("MOD_MANUFACTURER").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_INTERVAL")) Then
                        dehumidIntervalArray.Add(dataReader.Item("MOD_INTERVAL").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_INTERVALUNIT")) Then
                        dehumidIntervalUnitArray.Add(dataReader.Item("MOD_INTERVALUNIT").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_INTERVALUNITCODE")) Then
                        dehumidIntervalUnitCodeArray.Add(dataReader.Item("MOD_INTERVALUNITCODE").ToString())
                    End If

                    If Not IsDBNull(dataReader.Item("MOD_NOTE")) Then
                        dehumidNoteArray.Add(dataReader.Item("MOD_NOTE").ToString())
                    End If

                    'modules
                    If Not IsDBNull(dataReader.Item("MODULEUNCERTAINTY")) Then
                        ' Module uncertainty is read per row like the other module columns and
                        ' reported as a field of its own.
                        moduleUncertaintyArray.Add(dataReader.Item("MODULEUNCERTAINTY").ToString())
                    End If
                End While


                ' calibrator documents 
                Dim calCode As Integer = 0
                ' GetDocumentLinks is called once per distinct calibrator code, with the
                ' CALIBRATOR parent type, the report group name and the prefixed link field name.
                ' All returned entries are appended and deduplicated afterwards; with no codes
                ' there are no calls and the link field stays empty.
                For Each calCode In calibratorArray
                    calDocumentLinkArray.AddRange(GetDocumentLinks(calCode, ValtaRa.Constants.ParentTypes.CALIBRATOR, "Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_DOCUMENTLINKXML", dataConnection))
                Next

                ' dehumidifier documents 
                calCode = 0
                ' The same lookup for module codes, using the CALMODULE parent type and the MOD_
                ' link field name. The loop variable is reused from the calibrator loop, and For
                ' Each assigns it afresh on each pass.
                For Each calCode In dehumidifierArray
                    dehumidDocumentLinkArray.AddRange(GetDocumentLinks(calCode, ValtaRa.Constants.ParentTypes.CALMODULE, "Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_DOCUMENTLINKXML", dataConnection))
                Next

                'cal building
                calibratorSet = MakeListFromArray(alreadyDoneList, calibratorSet, _bShowAllReferenceDates)
                ' Each list is passed to MakeListFromArray together with its still-empty string,
                ' and the result replaces that string. Only the identification lists and the
                ' calibration and due date lists pass _bShowAllReferenceDates; every other list
                ' passes False.
                calModelSet = MakeListFromArray(modelArray, calModelSet, False)
                calSerialSet = MakeListFromArray(serialArray, calSerialSet, False)
                isNewestCalSet = MakeListFromArray(isNewestArray, isNewestCalSet, False)
                isActiveCalSet = MakeListFromArray(isActiveArray, isActiveCalSet, False)
                isRemovedCalSet = MakeListFromArray(isRemovedArray, isRemovedCalSet, False)
                assetSet = MakeListFromArray(assetArray, assetSet, False)
                purchDateSet = MakeListFromArray(purchDateArray, purchDateSet, False)
                coverageFactSet = MakeListFromArray(coverageFactArray, coverageFactSet, False)
                calDateSet = MakeListFromArray(calDateArray, calDateSet, _bShowAllReferenceDates)
                dueDateSet = MakeListFromArray(dueDateArray, dueDateSet, _bShowAllReferenceDates)
                traceDocsSet = MakeListFromArray(traceDocsArray, traceDocsSet, False)
                calManufacturerSet = MakeListFromArray(manufacturerArray, calManufacturerSet, False)
                calIntervalSet = MakeListFromArray(intervalArray, calIntervalSet, False)
                calIntervalUnitSet = MakeListFromArray(intervalUnitArray, calIntervalUnitSet, False)
                calIntervalUnitCodeSet = MakeListFromArray(intervalUnitCodeArray, calIntervalUnitCodeSet, False)
                calibHierarchySet = MakeListFromArray(calibHierarchyArray, calibHierarchySet, False)
                notesSet = MakeListFromArray(noteArray, notesSet, False)

                ' Links are joined with "; " and kept once each. The check is a case-sensitive
                ' search for the whole link between "; " separators, so "doc1" after "doc12" is
                ' still added.
                For Each linkRecord As RecordObj In calDocumentLinkArray
                    ' For an empty set the searched text is just "; ; ", so the first non-empty
                    ' link is always added.
                    If InStr("; " & calDocumentLinkSet & "; ", "; " & linkRecord.Value.ToString() & "; ", CompareMethod.Binary) = 0 Then
                        ' The separator goes only between links, so a single link yields that link
                        ' alone with no trailing "; ".
                        If calDocumentLinkSet.Length > 0 Then
                            calDocumentLinkSet += "; "
                        End If
                        calDocumentLinkSet += linkRecord.Value.ToString()
                    End If
                Next


                'dehumid building
                dehumidModuleSet = MakeListFromArray(dehumidIdentificationArray, dehumidModuleSet, _bShowAllReferenceDates)
                ' The module lists are folded the same way. The identification list passed just
                ' before may hold repeats, since it was filled per row.
                dehumidModelSet = MakeListFromArray(dehumidModelArray, dehumidModelSet, False)
                dehumidSerialSet = MakeListFromArray(dehumidSerialArray, dehumidSerialSet, False)
                dehumidIsNewestSet = MakeListFromArray(dehumidIsNewestArray, dehumidIsNewestSet, False)
                dehumidIsActiveSet = MakeListFromArray(dehumidIsActiveArray, dehumidIsActiveSet, False)
                dehumidIsRemovedSet = MakeListFromArray(dehumidIsRemovedArray, dehumidIsRemovedSet, False)
                dehumidAssetSet = MakeListFromArray(dehumidAssetArray, dehumidAssetSet, False)
                dehumidPurchDateSet = MakeListFromArray(dehumidPurchDateArray, dehumidPurchDateSet, False)
                dehumidCalDateSet = MakeListFromArray(dehumidCalDateArray, dehumidCalDateSet, _bShowAllReferenceDates)
                dehumidDueDateSet = MakeListFromArray(dehumidDueDateArray, dehumidDueDateSet, _bShowAllReferenceDates)
                dehumidTraceDocsSet = MakeListFromArray(dehumidTraceDocsArray, dehumidTraceDocsSet, False)
                dehumidLaboratorySet = MakeListFromArray(dehumidLaboratoryArray, dehumidLaboratorySet, False)
                dehumidConnectionStringSet = MakeListFromArray(dehumidConnectionStringArray, dehumidConnectionStringSet, False)
                dehumidManufacturerSet = MakeListFromArray(dehumidManufacturerArray, dehumidManufacturerSet, False)
                dehumidIntervalSet = MakeListFromArray(dehumidIntervalArray, dehumidIntervalSet, False)
                dehumidIntervalUnitSet = MakeListFromArray(dehumidIntervalUnitArray, dehumidIntervalUnitSet, False)
                dehumidIntervalUnitCodeSet = MakeListFromArray(dehumidIntervalUnitCodeArray, dehumidIntervalUnitCodeSet, False)
                dehumidNotesSet = MakeListFromArray(dehumidNoteArray, dehumidNotesSet, False)

                'module building
                moduleUncertaintySet = MakeListFromArray(moduleUncertaintyArray, moduleUncertaintySet, False)

                ' This is the same whole-link dedup and "; " joining as for calibrator
                ' links. Entries are held as Object here and need the cast to RecordObj.
                For Each linkRecord As Object In dehumidDocumentLinkArray
                    If InStr("; " & dehumidDocumentLinkSet & "; ", "; " & CType(linkRecord, RecordObj).Value.ToString() & "; ", CompareMethod.Binary) = 0 Then
                        If dehumidDocumentLinkSet.Length > 0 Then
                            dehumidDocumentLinkSet += "; "
                        End If
                        dehumidDocumentLinkSet += CType(linkRecord, RecordObj).Value.ToString()
                    End If
                Next

            End If
        Catch ex As Exception

        End Try

        ' This Try is separate from the reading one, so the records are produced whether the query
        ' ran, was skipped or threw. If a constructor here throws, building stops and only the
        ' records added so far are returned.
        Try
            ' Every record shares the report group name, the String type and the final argument 1;
            ' only the prefixed field name and the value differ. CAL_CALIBRATORS carries the
            ' distinct identifications, while CAL_MODEL and CAL_SERNO carry the per-row values.
            Dim switchCalIdentCalibratorsObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_CALIBRATORS", GetType(System.String), calibratorSet, 1)
            resultList.Add(switchCalIdentCalibratorsObj)

            Dim switchCalIdentModelObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_MODEL", GetType(System.String), calModelSet, 1)
            resultList.Add(switchCalIdentModelObj)

            Dim switchCalIdentSernoObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_SERNO", GetType(System.String), calSerialSet, 1)
            resultList.Add(switchCalIdentSernoObj)

            Dim switchCalIsNewestObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_ISNEWEST", GetType(System.String), isNewestCalSet, 1)
            resultList.Add(switchCalIsNewestObj)

            Dim switchCalIsActiveObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_ISACTIVE", GetType(System.String), isActiveCalSet, 1)
            resultList.Add(switchCalIsActiveObj)

            Dim switchCalRemovedObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_REMOVED", GetType(System.String), isRemovedCalSet, 1)
            resultList.Add(switchCalRemovedObj)

            Dim switchCalAssetNumberObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_ASSETNUMBER", GetType(System.String), assetSet, 1)
            resultList.Add(switchCalAssetNumberObj)

            Dim switchCalPurchdateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_PURCHDATE", GetType(System.String), purchDateSet, 1)
            resultList.Add(switchCalPurchdateObj)

            Dim switchCalCoverfactAObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_COVERFACT", GetType(System.String), coverageFactSet, 1)
            resultList.Add(switchCalCoverfactAObj)

            ' CAL_CALDATE and CAL_DUEDATE line up entry for entry with CAL_CALIBRATORS only when
            ' _bShowAllReferenceDates was on during reading.
            Dim switchCalCaldateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_CALDATE", GetType(System.String), calDateSet, 1)
            resultList.Add(switchCalCaldateObj)

            Dim switchCalDuedateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_DUEDATE", GetType(System.String), dueDateSet, 1)
            resultList.Add(switchCalDuedateObj)

            Dim switchCalTracedocObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_TRACEDOC", GetType(System.String), traceDocsSet, 1)
            resultList.Add(switchCalTracedocObj)

            Dim switchCalCalManufacturerObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_MANUFACTURER", GetType(System.String), calManufacturerSet, 1)
            resultList.Add(switchCalCalManufacturerObj)

            Dim switchCalCalIntervalObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_INTERVAL", GetType(System.String), calIntervalSet, 1)
            resultList.Add(switchCalCalIntervalObj)

            Dim switchCalCalIntervalUnitObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_INTERVALUNIT", GetType(System.String), calIntervalUnitSet, 1)
            resultList.Add(switchCalCalIntervalUnitObj)

            Dim switchCalCalIntervalUnitCodeObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_INTERVALUNITCODE", GetType(System.String), calIntervalUnitCodeSet, 1)
            resultList.Add(switchCalCalIntervalUnitCodeObj)

            Dim switchCalCalibHierObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_CALIBHIER", GetType(System.String), calibHierarchySet, 1)
            resultList.Add(switchCalCalibHierObj)

            Dim switchCalNoteObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_NOTE", GetType(System.String), notesSet, 1)
            resultList.Add(switchCalNoteObj)

            ' This field name is the same one passed to GetDocumentLinks for calibrator links, so
            ' lookup and output refer to one field.
            Dim switchCalDocumentLinkObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "CAL_DOCUMENTLINKXML", GetType(System.String), calDocumentLinkSet, 1)
            resultList.Add(switchCalDocumentLinkObj)

            ' MOD_MODULES is the module counterpart of CAL_CALIBRATORS, but its value comes from
            ' the per-row identification list rather than a distinct one.
            Dim switchDehumidModelsObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_MODULES", GetType(System.String), dehumidModuleSet, 1)
            resultList.Add(switchDehumidModelsObj)

            Dim switchDehumidModelObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_MODEL", GetType(System.String), dehumidModelSet, 1)
            resultList.Add(switchDehumidModelObj)

            Dim switchDehumidSerialNoObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_SERNO", GetType(System.String), dehumidSerialSet, 1)
            resultList.Add(switchDehumidSerialNoObj)

            Dim switchDehumidIsNewestObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_ISNEWEST", GetType(System.String), dehumidIsNewestSet, 1)
            resultList.Add(switchDehumidIsNewestObj)

            Dim switchDehumidIsActiveObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_ISACTIVE", GetType(System.String), dehumidIsActiveSet, 1)
            resultList.Add(switchDehumidIsActiveObj)

            Dim switchDehumidMODREMOVEDObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_REMOVED", GetType(System.String), dehumidIsRemovedSet, 1)
            resultList.Add(switchDehumidMODREMOVEDObj)

            Dim switchDehumidAssetNumberObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_ASSETNUMBER", GetType(System.String), dehumidAssetSet, 1)
            resultList.Add(switchDehumidAssetNumberObj)

            Dim switchDehumidPurchdateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_PURCHDATE", GetType(System.String), dehumidPurchDateSet, 1)
            resultList.Add(switchDehumidPurchdateObj)

            Dim switchDehumidCaldateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_CALDATE", GetType(System.String), dehumidCalDateSet, 1)
            resultList.Add(switchDehumidCaldateObj)

            Dim switchDehumidDuedateObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_DUEDATE", GetType(System.String), dehumidDueDateSet, 1)
            resultList.Add(switchDehumidDuedateObj)

            Dim switchDehumidTracedocObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_TRACEDOC", GetType(System.String), dehumidTraceDocsSet, 1)
            resultList.Add(switchDehumidTracedocObj)

            Dim switchDehumidLaboratoryObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_CALLABORATORY", GetType(System.String), dehumidLaboratorySet, 1)
            resultList.Add(switchDehumidLaboratoryObj)

            Dim switchDehumidConnectionstringObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_CONNECTIONSTRING", GetType(System.String), dehumidConnectionStringSet, 1)
            resultList.Add(switchDehumidConnectionstringObj)

            Dim switchDehumidManufacturerObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_MANUFACTURER", GetType(System.String), dehumidManufacturerSet, 1)
            resultList.Add(switchDehumidManufacturerObj)

            Dim switchDehumidIntervalObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_INTERVAL", GetType(System.String), dehumidIntervalSet, 1)
            resultList.Add(switchDehumidIntervalObj)

            Dim switchDehumidIntervalUnitObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_INTERVALUNIT", GetType(System.String), dehumidIntervalUnitSet, 1)
            resultList.Add(switchDehumidIntervalUnitObj)

            Dim switchDehumidIntervalUnitCodeObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_INTERVALUNITCODE", GetType(System.String), dehumidIntervalUnitCodeSet, 1)
            resultList.Add(switchDehumidIntervalUnitCodeObj)

            Dim switchDehumidNoteObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_NOTE", GetType(System.String), dehumidNotesSet, 1)
            resultList.Add(switchDehumidNoteObj)

            ' Uses the same field name that was passed to GetDocumentLinks for module links.
            Dim switchDehumidDocumentLinkObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MOD_DOCUMENTLINKXML", GetType(System.String), dehumidDocumentLinkSet, 1)
            resultList.Add(switchDehumidDocumentLinkObj)

            'module reporting
            Dim switchModuleObj As New RecordObj("Calibration.Calibration_Points_in_Colums.Switches", tempstring + "MODULEUNCERTAINTY", GetType(System.String), moduleUncertaintySet, 1)
            resultList.Add(switchModuleObj)

        Catch ex As Exception

        End Try

        ' Both Try blocks catch every Exception, so this point is reached even when reading
        ' failed. The reader is closed only if the query ran, produced a reader and that reader is
        ' still open; the connection itself is not closed here.
        If _bSwitch = True AndAlso dataReader IsNot Nothing Then
            If dataReader.IsClosed = False Then
                dataReader.Close()
            End If
        End If

        ' ToArray with the RecordObj type builds a typed array from the untyped list. With
        ' _bSwitch off, or after a caught error during reading, the array still holds the records
        ' with empty values.
        Return CType(resultList.ToArray(GetType(RecordObj)), RecordObj())

    End Function


#End Region

End Class
