' Builds the reference-equipment text for a scale calibration certificate from a repeat code. The
' repeat code is expanded to all related repeat codes, each of those to its scale point codes, and
' each point to its weight rows. Weight-set and single-weight descriptions, dates, intervals,
' trace documents, laboratories, manufacturers and document links are gathered per point and
' folded into fifteen running strings, and duplicates are filtered. The shared command objects run
' one after another on the caller's connection, and each reader is closed before the next query
' starts. The `_bShowAllReferenceDates` flag decides whether missing dates and intervals become
' "N/A".
#Region " Imports "

Imports System.Data.OleDb

Imports ValleRo.BxData
Imports ValleRo.BxCalibrations
Imports ValtaRa.DordaLixReq
Imports ValtaRa.BxIssues
Imports ValtaRa.BxInstruments
Imports ValtaRa.BxCalibrations
Imports ValtaRa.BxVehicles
Imports ValleRo.DbNames
Imports CytaTor
Imports ValleRo

#End Region

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region " Calibrations "

    ''' <summary>
    ''' Returns an ArrayList of fifteen strings in a fixed order, so callers read the values by
    ''' position. If no repeat code, point or weight row is found, every entry stays an empty
    ''' string.
    ''' </summary>
    Private Function GetScaleWeightsForCertificateVariables(ByVal repeatCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As System.Collections.ArrayList

        Dim col As New System.Collections.ArrayList
        Dim rdr As IDataReader
        ' These strings are declared outside all the loops because they collect entries from every
        ' repeat code and every point. Each point adds its entries to the text left by the points
        ' before it.
        Dim strWISM As String = ""
        Dim strWSM As String = ""
        Dim strWSCalDate As String = ""
        Dim strWSCalDateDue As String = ""
        Dim strWSTrace As String = ""
        Dim strWSLab As String = ""
        Dim strWSManu As String = ""
        Dim strUnits As String = ""
        Dim strCalDate As String = ""
        Dim strCalDateDue As String = ""
        Dim strTrace As String = ""
        Dim strWIManu As String = ""
        Dim strPCs As String = ""
        Dim strCalInt As String = ""
        Dim strWSCalInt As String = ""
        ' The command is a shared member, so its connection and parameter are set again on every
        ' call before it runs.
        cmdGetAllRepeatCodesByRepeatCode.Connection = dataConnection.DbConnection
        cmdGetAllRepeatCodesByRepeatCode.Parameters("CODE").Value = repeatCode
        rdr = cmdGetAllRepeatCodesByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)
        Dim allRepeatCodesList As New System.Collections.ArrayList
        ' Rows with a null REPEATCODE are dropped, so the outer loop only sees integer codes.
        While rdr.Read()
            If IsDBNull(rdr("REPEATCODE")) = False Then
                allRepeatCodesList.Add(CType(rdr("REPEATCODE"), Integer))
            End If
        End While
        ' The reader is closed before the next command runs on the same connection, because an
        ' OleDb connection serves one open reader at a time.
        rdr.Close()

        ' The repeatCode parameter is reused as the loop variable, so the value passed in is not
        ' read again after this point.
        For Each repeatCode In allRepeatCodesList
            cmdGetScalePointCodes.Connection = dataConnection.DbConnection
            cmdGetScalePointCodes.Parameters("REPEATCODE").Value = repeatCode
            rdr = cmdGetScalePointCodes.ExecuteReader(CommandBehavior.SingleResult)
            Dim allSingleCodesList As New System.Collections.ArrayList
            While rdr.Read()
                If IsDBNull(rdr("CODE")) = False Then
                    allSingleCodesList.Add(CType(rdr("CODE"), Integer))
                End If
            End While
            rdr.Close()
            For Each code As Integer In allSingleCodesList
                cmdGetScaleWeightsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                CType(cmdGetScaleWeightsByCode.Parameters("CODE"), IDataParameter).Value = code
                rdr = cmdGetScaleWeightsByCode.ExecuteReader(CommandBehavior.SingleResult)
                ' These lists are created fresh for each scale point. The duplicate checks against
                ' them therefore only cover rows of the current point, and the running strings
                ' handle repeats across points.
                Dim slWISM As New System.Collections.ArrayList
                Dim slWSM As New System.Collections.ArrayList
                Dim slWSCalDate As New System.Collections.ArrayList
                Dim slWSCalDateDue As New System.Collections.ArrayList
                Dim slWITraceDoc As New System.Collections.ArrayList
                Dim slWILab As New System.Collections.ArrayList
                Dim slWIManu As New System.Collections.ArrayList
                Dim slUnitsDocLinks As New System.Collections.ArrayList
                Dim slUnits As New System.Collections.ArrayList
                Dim slWICalDate As New System.Collections.ArrayList
                Dim slWIDueDate As New System.Collections.ArrayList
                Dim slWSTraceDoc As New System.Collections.ArrayList
                Dim slWSManu As New System.Collections.ArrayList
                Dim slUnitsSetDocLinks As New System.Collections.ArrayList
                Dim slUnitsSet As New System.Collections.ArrayList
                Dim slWSInt As New System.Collections.ArrayList
                Dim slWSIntUnit As New System.Collections.ArrayList
                While rdr.Read()
                    If IsDBNull(rdr("CALIBRATORCODE")) = False Then
                        ' Calibrator codes are kept unique by a linear scan, and the first code is
                        ' added without a scan. For example, rows with codes 5, 5 and 7 leave [5,
                        ' 7], so each calibrator's document links are fetched once for this point.
                        If slUnitsSet.Count > 0 Then
                            Dim bIsInSlist As Boolean = False
                            For Each item As Integer In slUnitsSet
                                If item = CType(rdr("CALIBRATORCODE"), Integer) Then
                                    bIsInSlist = True
                                    Exit For
                                End If
                            Next
                            If bIsInSlist = False Then
                                slUnitsSet.Add(rdr("CALIBRATORCODE"))
                            End If
                        Else
                            slUnitsSet.Add(rdr("CALIBRATORCODE"))
                        End If
                    End If
                    ' Module codes are made unique the same way. These codes later drive the
                    ' weight document links in strUnits.
                    If IsDBNull(rdr("CALMODULECODE")) = False Then
                        If slUnits.Count > 0 Then
                            Dim bIsInSlist As Boolean = False
                            For Each item As Integer In slUnits
                                If item = CType(rdr("CALMODULECODE"), Integer) Then
                                    bIsInSlist = True
                                    Exit For
                                End If
                            Next
                            If bIsInSlist = False Then
                                slUnits.Add(rdr("CALMODULECODE"))
                            End If
                        Else
                            slUnits.Add(rdr("CALMODULECODE"))
                        End If
                    End If
                    ' The set label uses model and serial number when both are present, for
                    ' example "M1 : S9". It uses only the one present when the other is null, and
                    ' stays "" when both are null, so the set is skipped.
                    Dim strWeightSet As String = ""
                    If IsDBNull(rdr("SCALEWEIGHTSETMODEL")) = False AndAlso IsDBNull(rdr("SCALEWEIGHTSETSERNO")) = False Then
                        strWeightSet = rdr("SCALEWEIGHTSETMODEL").ToString & " : " & rdr("SCALEWEIGHTSETSERNO").ToString
                    ElseIf IsDBNull(rdr("SCALEWEIGHTSETMODEL")) = False AndAlso IsDBNull(rdr("SCALEWEIGHTSETSERNO")) = True Then
                        strWeightSet = rdr("SCALEWEIGHTSETMODEL").ToString
                    ElseIf IsDBNull(rdr("SCALEWEIGHTSETMODEL")) = True AndAlso IsDBNull(rdr("SCALEWEIGHTSETSERNO")) = False Then
                        strWeightSet = rdr("SCALEWEIGHTSETSERNO").ToString
                    End If
                    ' The set is skipped if it was already seen at this point, or if it
                    ' already appears in the text built from earlier points and repeats. The
                    ' text check compares whole entries between "; " separators.
                    If strWeightSet.Length > 0 _
                       AndAlso slWISM.Contains(strWeightSet) = False _
                       AndAlso InStr("; " & strWISM & "; ", "; " & strWeightSet & "; ") = 0 Then
                        slWISM.Add(strWeightSet)
                        ' Dates and interval are added only when the set label is new, so they
                        ' belong to that label. With the flag on, a missing value adds "N/A" and
                        ' keeps the positions lined up with slWISM. With the flag off, it adds
                        ' nothing, and later entries move up one place.
                        If IsDBNull(rdr("SCALEWEIGHTSETCALDATE")) = False _
                           AndAlso IsDate(rdr("SCALEWEIGHTSETCALDATE")) = True Then
                            slWICalDate.Add(CDate(rdr("SCALEWEIGHTSETCALDATE")).ToShortDateString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWICalDate.Add("N/A")
                        End If
                        If IsDBNull(rdr("SCALEWEIGHTSETDUEDATE")) = False _
                           AndAlso IsDate(rdr("SCALEWEIGHTSETDUEDATE")) = True Then
                            slWIDueDate.Add(CDate(rdr("SCALEWEIGHTSETDUEDATE")).ToShortDateString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWIDueDate.Add("N/A")
                        End If
                        If IsDBNull(rdr("SCALEWEIGHTSETINTERVAL")) = False _
                           AndAlso IsDBNull(rdr("SCALEWEIGHTSETINTERVALUNIT")) = False Then
                            ' The interval text joins number and unit with a space, for example
                            ' "12" and "Months" give "12 Months". A null in either column counts
                            ' as missing.
                            slWSInt.Add(rdr("SCALEWEIGHTSETINTERVAL").ToString & " " & rdr("SCALEWEIGHTSETINTERVALUNIT").ToString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWSInt.Add("N/A")
                        End If
                    End If
                    Dim strWeight As String = ""
                    If IsDBNull(rdr("SCALEWEIGHTMODEL")) = False AndAlso IsDBNull(rdr("SCALEWEIGHTSERNO")) = False Then
                        strWeight = rdr("SCALEWEIGHTMODEL").ToString & " : " & rdr("SCALEWEIGHTSERNO").ToString
                    ElseIf IsDBNull(rdr("SCALEWEIGHTMODEL")) = False AndAlso IsDBNull(rdr("SCALEWEIGHTSERNO")) = True Then
                        strWeight = rdr("SCALEWEIGHTMODEL").ToString
                    ElseIf IsDBNull(rdr("SCALEWEIGHTMODEL")) = True AndAlso IsDBNull(rdr("SCALEWEIGHTSERNO")) = False Then
                        strWeight = rdr("SCALEWEIGHTSERNO").ToString
                    End If
                    ' Single weights use the same whole-entry test as sets. For example, when
                    ' strWSM is "W1 : 7; W2 : 8", a row giving "W2 : 8" is skipped. A row giving
                    ' only "W2" is still added, because "; W2; " does not occur in the text.
                    If strWeight.Length > 0 _
                       AndAlso slWSM.Contains(strWeight) = False _
                       AndAlso InStr("; " & strWSM & "; ", "; " & strWeight & "; ") = 0 Then
                        slWSM.Add(strWeight)
                        If IsDBNull(rdr("SCALEWEIGHTCALDATE")) = False _
                           AndAlso IsDate(rdr("SCALEWEIGHTCALDATE")) = True Then
                            slWSCalDate.Add(CDate(rdr("SCALEWEIGHTCALDATE")).ToShortDateString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWSCalDate.Add("N/A")
                        End If
                        If IsDBNull(rdr("SCALEWEIGHTDUEDATE")) = False _
                           AndAlso IsDate(rdr("SCALEWEIGHTDUEDATE")) = True Then
                            slWSCalDateDue.Add(CDate(rdr("SCALEWEIGHTDUEDATE")).ToShortDateString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWSCalDateDue.Add("N/A")
                        End If
                        If IsDBNull(rdr("SCALEWEIGHTINTERVAL")) = False _
                           AndAlso IsDBNull(rdr("SCALEWEIGHTINTERVALUNIT")) = False Then
                            slWSIntUnit.Add(rdr("SCALEWEIGHTINTERVAL").ToString & " " & rdr("SCALEWEIGHTINTERVALUNIT").ToString)
                        ElseIf _bShowAllReferenceDates = True Then
                            slWSIntUnit.Add("N/A")
                        End If
                    End If
                    ' Trace documents, laboratories and manufacturers are added for every row that
                    ' has a value, with no duplicate check here.
                    If IsDBNull(rdr("SCALEWEIGHTTRACEDOC")) = False Then
                        ' Trace documents of single weights go into slWITraceDoc, which becomes
                        ' strWSTrace. Set trace documents go into slWSTraceDoc, which becomes
                        ' strTrace.
                        slWITraceDoc.Add(rdr("SCALEWEIGHTTRACEDOC").ToString)
                    End If
                    If IsDBNull(rdr("SCALEWEIGHTCALLABORATORY")) = False Then
                        slWILab.Add(rdr("SCALEWEIGHTCALLABORATORY").ToString)
                    End If
                    If IsDBNull(rdr("SCALEWEIGHTMANUFACTURER")) = False Then
                        slWIManu.Add(rdr("SCALEWEIGHTMANUFACTURER").ToString)
                    End If
                    If IsDBNull(rdr("SCALEWEIGHTSETTRACEDOC")) = False Then
                        slWSTraceDoc.Add(rdr("SCALEWEIGHTSETTRACEDOC").ToString)
                    End If
                    If IsDBNull(rdr("SCALEWEIGHTSETMANUFACTUR")) = False Then
                        slWSManu.Add(rdr("SCALEWEIGHTSETMANUFACTUR").ToString)
                    End If
                End While

                ' The calibrator codes are reader values stored as Object, and the loop converts
                ' each one to Integer for GetDocumentLinks. The set codes ask for the weight-set
                ' link field and the module codes ask for the weight link field.
                Dim lUnit As Integer = 0
                For Each lUnit In slUnitsSet
                    slUnitsSetDocLinks.AddRange(GetDocumentLinks(lUnit, ValtaRa.Constants.ParentTypes.CALIBRATOR, "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", "WEIGHTSETSDOCUMENTLINKXML", dataConnection))
                Next

                lUnit = 0
                For Each lUnit In slUnits
                    slUnitsDocLinks.AddRange(GetDocumentLinks(lUnit, ValtaRa.Constants.ParentTypes.CALMODULE, "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", "WEIGHTSDOCUMENTLINKXML", dataConnection))
                Next
                ' Each call gets the string built so far and replaces it with the result, so this
                ' point's entries join those of earlier points. The set dates and interval lists
                ' pass the report flag.
                strWISM = MakeListFromArray(slWISM, strWISM, Me._bShowAllReferenceDates)
                strCalDate = MakeListFromArray(slWICalDate, strCalDate, Me._bShowAllReferenceDates)
                strCalDateDue = MakeListFromArray(slWIDueDate, strCalDateDue, Me._bShowAllReferenceDates)
                strCalInt = MakeListFromArray(slWSInt, strCalInt, Me._bShowAllReferenceDates)
                ' Trace documents and manufacturers pass False no matter what the report flag is.
                strTrace = MakeListFromArray(slWSTraceDoc, strTrace, False)
                strWIManu = MakeListFromArray(slWSManu, strWIManu, False)
                For Each item As Object In slUnitsSetDocLinks
                    ' A link value is skipped if it is already in strPCs as a whole entry.
                    ' The rest are joined with "; ".
                    If InStr("; " & strPCs & "; ", "; " & CType(item, RecordObj).Value.ToString & "; ") = 0 Then
                        If strPCs.Length > 0 Then
                            strPCs &= "; "
                        End If
                        strPCs &= CType(item, RecordObj).Value.ToString
                    End If
                Next
                strWSM = MakeListFromArray(slWSM, strWSM, Me._bShowAllReferenceDates)
                strWSCalDate = MakeListFromArray(slWSCalDate, strWSCalDate, Me._bShowAllReferenceDates)
                strWSCalDateDue = MakeListFromArray(slWSCalDateDue, strWSCalDateDue, Me._bShowAllReferenceDates)
                strWSCalInt = MakeListFromArray(slWSIntUnit, strWSCalInt, Me._bShowAllReferenceDates)
                strWSTrace = MakeListFromArray(slWITraceDoc, strWSTrace, False)
                strWSLab = MakeListFromArray(slWILab, strWSLab, False)
                strWSManu = MakeListFromArray(slWIManu, strWSManu, False)
                ' Weight document links go through the same whole-entry test as the set links. For
                ' example, when strUnits is "A; B", the value "B" is skipped because "; A; B; "
                ' contains "; B; ". The value "C" gives "A; B; C".
                For Each item As Object In slUnitsDocLinks
                    If InStr("; " & strUnits & "; ", "; " & CType(item, RecordObj).Value.ToString & "; ") = 0 Then
                        If strUnits.Length > 0 Then
                            strUnits &= "; "
                        End If
                        strUnits &= CType(item, RecordObj).Value.ToString
                    End If
                Next

                ' The weight reader is closed only after the document links and lists for this
                ' point are built.
                rdr.Close()
            Next
        Next
        ' Positions: 0 set labels, 1 weight labels, 2–3 weight calibration and due dates, 4 weight
        ' trace docs, 5 laboratories, 6 weight manufacturers, 7 weight links, 8–9 set calibration
        ' and due dates, 10 set trace docs, 11 set manufacturers, 12 set links, 13 set intervals,
        ' 14 weight intervals. Reordering these breaks callers that read by index.
        col.Add(strWISM)
        col.Add(strWSM)
        col.Add(strWSCalDate)
        col.Add(strWSCalDateDue)
        col.Add(strWSTrace)
        col.Add(strWSLab)
        col.Add(strWSManu)
        col.Add(strUnits)
        col.Add(strCalDate)
        col.Add(strCalDateDue)
        col.Add(strTrace)
        col.Add(strWIManu)
        col.Add(strPCs)
        col.Add(strCalInt)
        col.Add(strWSCalInt)

        Return col
    End Function

#End Region

End Class
