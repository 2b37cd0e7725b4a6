' Builds the reference-weight details for a calibration certificate, one entry for each scale
' point code tied to a repeat code. GetScaleWeightsForCertificates first reads the point codes,
' then runs a second query for each code. It gathers that query's row values into lists, fetches
' document links through GetDocumentLinks and joins each list into a string with
' MakeListFromArray. The field _bShowAllReferenceDates decides whether missing values become "N/A"
' entries or are left out. Both commands are class members that get their connection and
' parameters here, so each reader is closed before the next query runs.
Imports System.Data.OleDb

Imports ValleRo.BxData
Imports ValtaRa
Imports ValtaRa.Constants
Imports ValleRo.CullEnum
Imports ValleRo.Misc
Imports WelmeRex.ClassFactory
Imports CytaTor
Imports QualeRiaCS
Imports WelmeRex


Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

    ''*************************
    '' Private methods

    Private Function GetScaleWeightsForCertificates(
        ByVal repeatCode As Integer,
        dataConnection As ValleRo.IDataConnection) As ArrayList

        Dim results As New ArrayList
        ' The command object lives on the class, so it is pointed at the caller's connection on
        ' every call rather than keeping whatever connection it last used.
        cmdGetScalePointCodes.Connection = dataConnection.DbConnection
        cmdGetScalePointCodes.Parameters("REPEATCODE").Value = repeatCode

        ' Rows with a null CODE are skipped and duplicates are kept. A repeated code therefore
        ' gets its own entry in every output list. With no codes at all, the method returns
        ' thirteen empty lists.
        Dim rd As IDataReader = cmdGetScalePointCodes.ExecuteReader(CommandBehavior.SingleResult)
        Dim cals As New ArrayList
        While rd.Read
            If Not IsDBNull(rd("CODE")) Then
                cals.Add(CInt(rd("CODE")))
            End If
        End While
        rd.Close()

        ' Each outer list receives exactly one string per entry in cals, so entry i of every list
        ' describes the same scale point code.
        Dim lstscw_setser = New ArrayList
        Dim lstscw_snt = New ArrayList
        Dim lstscw_cd = New ArrayList
        Dim lstscw_dd = New ArrayList
        Dim lstscw_track = New ArrayList
        Dim lstscw_cl = New ArrayList
        Dim lstscw_manu = New ArrayList
        Dim lstscw_doc = New ArrayList
        Dim lstscw_setcd = New ArrayList
        Dim lstscw_setdd = New ArrayList
        Dim lstscw_settrack = New ArrayList
        Dim lstscw_setmanu = New ArrayList
        Dim lstscw_setdoc = New ArrayList


        For Each iCal As Integer In cals ' Lists of Precise Weights, Calibrator(s) and Adjustable(s) are needed for Certificate
            ' Load scale weights
            cmdGetScaleWeightsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' rd is reused here, which is why the previous reader had to be closed first.
            cmdGetScaleWeightsByCode.Parameters("CODE").Value = iCal
            rd = cmdGetScaleWeightsByCode.ExecuteReader(CommandBehavior.SingleResult)
            ' These per-code lists and strings are recreated on each pass, so nothing carries over
            ' from the previous code.
            Dim lstw_setser = New ArrayList
            Dim lstw_serno = New ArrayList
            Dim lstw_cd = New ArrayList
            Dim lstw_dd = New ArrayList
            Dim lstw_track = New ArrayList
            Dim lstw_tb = New ArrayList
            Dim lstw_manu = New ArrayList
            Dim lstw_weightsdoclinks = New ArrayList
            Dim lstw_weightsets = New ArrayList
            Dim lstw_setcd = New ArrayList
            Dim lstw_setdd = New ArrayList
            Dim lstw_settrack = New ArrayList
            Dim lstw_setmanu = New ArrayList
            Dim lstw_certrefers = New ArrayList
            Dim lstw_weightingints = New ArrayList
            Dim stWeightsSetSerModel = ""
            Dim stWeightsSerModel = ""
            Dim stScaleCal = ""
            Dim stScaleDue = ""
            Dim stScaleTraceDoc = ""
            Dim stScaleCalCert = ""
            Dim stManufacturer = ""
            Dim stWeightsCertDoc = ""
            Dim stDate_c = ""
            Dim stDate_d = ""
            Dim stSetTraceDoc = ""
            Dim stSetManufactur = ""
            Dim stCalCert = ""

            While rd.Read
                ' Get list of weighing instruments
                If (Not IsDBNull(rd("CALIBRATORCODE"))) Then
                    ' Calibrator codes are kept distinct by a linear scan. A calibrator named on
                    ' several rows therefore causes only one GetDocumentLinks call later. The raw
                    ' field value is stored, while the comparison uses CInt.
                    If lstw_weightingints.Count > 0 Then
                        Dim found = False
                        For Each tw As Integer In lstw_weightingints
                            If tw = CInt(rd("CALIBRATORCODE")) Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            lstw_weightingints.Add(rd("CALIBRATORCODE"))
                        End If
                    Else
                        lstw_weightingints.Add(rd("CALIBRATORCODE"))
                    End If
                End If
                ' Get list of weights
                If (Not IsDBNull(rd("CALMODULECODE"))) Then
                    ' Cal module codes are kept distinct in the same way as calibrator codes, so
                    ' each module's document links are fetched once.
                    If lstw_weightsets.Count > 0 Then
                        Dim found = False
                        For Each tw As Integer In lstw_weightsets
                            If tw = CInt(rd("CALMODULECODE")) Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            lstw_weightsets.Add(rd("CALMODULECODE"))
                        End If
                    Else
                        lstw_weightsets.Add(rd("CALMODULECODE"))
                    End If
                End If

                ' Format reference serno/date display: weightset ser no - cal date - cal date due. 
                Dim stweightsset = ""
                ' The set text is "model : serial", or whichever of the two exists; for example,
                ' model "M5" and serial "S9" give "M5 : S9". With both missing it is "N/A" when
                ' _bShowAllReferenceDates is set, and otherwise empty.
                If (Not IsDBNull(rd("SCALEWEIGHTSETMODEL")) AndAlso Not IsDBNull(rd("SCALEWEIGHTSETSERNO"))) Then
                    stweightsset = rd("SCALEWEIGHTSETMODEL").ToString & " : " & rd("SCALEWEIGHTSETSERNO").ToString
                ElseIf (Not IsDBNull(rd("SCALEWEIGHTSETMODEL")) AndAlso IsDBNull(rd("SCALEWEIGHTSETSERNO"))) Then
                    stweightsset = rd("SCALEWEIGHTSETMODEL").ToString
                ElseIf IsDBNull(rd("SCALEWEIGHTSETMODEL")) AndAlso (Not IsDBNull(rd("SCALEWEIGHTSETSERNO"))) Then
                    stweightsset = rd("SCALEWEIGHTSETSERNO").ToString
                ElseIf _bShowAllReferenceDates Then
                    stweightsset = "N/A"
                End If
                ' A set is listed once however many rows name it, and its dates come only from the
                ' first row that introduces it. An empty text adds nothing, dates included. With
                ' the flag off, a missing date adds no entry, so the date lists can be shorter
                ' than the set list.
                If stweightsset.Length > 0 AndAlso Not lstw_setser.Contains(stweightsset) Then
                    lstw_setser.Add(stweightsset)
                    If Not IsDBNull(rd("SCALEWEIGHTSETCALDATE")) AndAlso IsDate(rd("SCALEWEIGHTSETCALDATE")) Then
                        lstw_setcd.Add(CDate(rd("SCALEWEIGHTSETCALDATE")).ToShortDateString)
                    ElseIf _bShowAllReferenceDates Then
                        lstw_setcd.Add("N/A")
                    End If
                    If Not IsDBNull(rd("SCALEWEIGHTSETDUEDATE")) AndAlso IsDate(rd("SCALEWEIGHTSETDUEDATE")) Then
                        lstw_setdd.Add(CDate(rd("SCALEWEIGHTSETDUEDATE")).ToShortDateString)
                    ElseIf _bShowAllReferenceDates Then
                        lstw_setdd.Add("N/A")
                    End If
                End If
                ' Format reference serno/date display: scale weight - cal date - cal date due. 
                If (Not IsDBNull(rd("SCALEWEIGHTMODEL")) AndAlso Not IsDBNull(rd("SCALEWEIGHTSERNO"))) Then
                    lstw_serno.Add(rd("SCALEWEIGHTMODEL").ToString & " : " & rd("SCALEWEIGHTSERNO").ToString)
                ElseIf (Not IsDBNull(rd("SCALEWEIGHTMODEL")) AndAlso IsDBNull(rd("SCALEWEIGHTSERNO"))) Then
                    lstw_serno.Add(rd("SCALEWEIGHTMODEL").ToString)
                ElseIf IsDBNull(rd("SCALEWEIGHTMODEL")) AndAlso (Not IsDBNull(rd("SCALEWEIGHTSERNO"))) Then
                    lstw_serno.Add(rd("SCALEWEIGHTSERNO").ToString)
                ElseIf _bShowAllReferenceDates Then
                    lstw_serno.Add("N/A")
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTCALDATE")) AndAlso IsDate(rd("SCALEWEIGHTCALDATE"))) Then
                    lstw_cd.Add(CDate(rd("SCALEWEIGHTCALDATE")).ToShortDateString)
                ElseIf _bShowAllReferenceDates Then
                    lstw_cd.Add("N/A")
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTDUEDATE")) AndAlso IsDate(rd("SCALEWEIGHTDUEDATE"))) Then
                    lstw_dd.Add(CDate(rd("SCALEWEIGHTDUEDATE")).ToShortDateString)
                ElseIf _bShowAllReferenceDates Then
                    lstw_dd.Add("N/A")
                End If
                ' Trace documents, laboratories and manufacturers are added only when present.
                ' They get no "N/A" placeholder and no deduplication here.
                If (Not IsDBNull(rd("SCALEWEIGHTTRACEDOC"))) Then
                    lstw_track.Add(rd("SCALEWEIGHTTRACEDOC").ToString)
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTCALLABORATORY"))) Then
                    lstw_tb.Add(rd("SCALEWEIGHTCALLABORATORY").ToString)
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTMANUFACTURER"))) Then
                    lstw_manu.Add(rd("SCALEWEIGHTMANUFACTURER").ToString)
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTSETTRACEDOC"))) Then
                    lstw_settrack.Add(rd("SCALEWEIGHTSETTRACEDOC").ToString)
                End If
                If (Not IsDBNull(rd("SCALEWEIGHTSETMANUFACTUR"))) Then
                    lstw_setmanu.Add(rd("SCALEWEIGHTSETMANUFACTUR").ToString)
                End If
            End While

            ' Links are fetched for each distinct calibrator under WEIGHTSETSDOCUMENTLINKXML, and
            ' for each distinct cal module under WEIGHTSDOCUMENTLINKXML. Every returned collection
            ' is appended whole, so one code can contribute several links.
            Dim icode = 0
            For Each icode In lstw_weightingints
                Dim itemDocLinks = GetDocumentLinks(icode, ParentTypes.CALIBRATOR, "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", "WEIGHTSETSDOCUMENTLINKXML", dataConnection)
                lstw_certrefers.AddRange(itemDocLinks)
            Next
            icode = 0
            For Each icode In lstw_weightsets
                Dim itemDocLinks = GetDocumentLinks(icode, ParentTypes.CalModule, "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", "WEIGHTSDOCUMENTLINKXML", dataConnection)
                lstw_weightsdoclinks.AddRange(itemDocLinks)
            Next

            'Construct strings from arrays
            stWeightsSetSerModel = MakeListFromArray(lstw_setser, stWeightsSetSerModel, _bShowAllReferenceDates)
            ' The flag is passed only for the serial and date lists. Trace document and
            ' manufacturer lists always get False, matching how they were filled without
            ' placeholders.
            stDate_c = MakeListFromArray(lstw_setcd, stDate_c, _bShowAllReferenceDates)
            stDate_d = MakeListFromArray(lstw_setdd, stDate_d, _bShowAllReferenceDates)
            stSetTraceDoc = MakeListFromArray(lstw_settrack, stSetTraceDoc, False)
            stSetManufactur = MakeListFromArray(lstw_setmanu, stSetManufactur, False)

            ' Certificate numbers are joined with "; " in first-seen order; a number already
            ' in the joined text as a whole entry is not added again.
            For Each doclink In lstw_certrefers
                'list of unique certificate serial numbers
                If InStr("; " & stCalCert & "; ", "; " & CType(doclink, ValleRo.BxData.RecordObj).Value.ToString & "; ") = 0 Then
                    If stCalCert.Length > 0 Then
                        stCalCert = stCalCert & "; "
                    End If
                    stCalCert = stCalCert & CType(doclink, ValleRo.BxData.RecordObj).Value.ToString
                End If
            Next

            stWeightsSerModel = MakeListFromArray(lstw_serno, stWeightsSerModel, _bShowAllReferenceDates)
            stScaleCal = MakeListFromArray(lstw_cd, stScaleCal, _bShowAllReferenceDates)
            stScaleDue = MakeListFromArray(lstw_dd, stScaleDue, _bShowAllReferenceDates)
            stScaleTraceDoc = MakeListFromArray(lstw_track, stScaleTraceDoc, False)
            stScaleCalCert = MakeListFromArray(lstw_tb, stScaleCalCert, False)
            stManufacturer = MakeListFromArray(lstw_manu, stManufacturer, False)

            'list of unique weight certificate serial numbers
            For Each weightsdoc In lstw_weightsdoclinks
                ' Example: if stWeightsCertDoc is "C12; C3", the candidate "C1" searches "; C12;
                ' C3; " for "; C1; ". It finds nothing and is appended, giving "C12; C3; C1". A
                ' second "C3" is found and skipped.
                If InStr("; " & stWeightsCertDoc & "; ", "; " & CType(weightsdoc, ValleRo.BxData.RecordObj).Value.ToString & "; ") = 0 Then
                    If stWeightsCertDoc.Length > 0 Then
                        stWeightsCertDoc = stWeightsCertDoc & "; "
                    End If
                    stWeightsCertDoc = stWeightsCertDoc & CType(weightsdoc, ValleRo.BxData.RecordObj).Value.ToString
                End If
            Next

            ' One string per code is added to each outer list even when it is empty, so alignment
            ' across the lists holds. Cal module certificate numbers go to lstscw_doc, and
            ' calibrator certificate numbers go to lstscw_setdoc.
            lstscw_setser.Add(stWeightsSetSerModel)
            lstscw_snt.Add(stWeightsSerModel)
            lstscw_cd.Add(stScaleCal)
            lstscw_dd.Add(stScaleDue)
            lstscw_track.Add(stScaleTraceDoc)
            lstscw_cl.Add(stScaleCalCert)
            lstscw_manu.Add(stManufacturer)
            lstscw_doc.Add(stWeightsCertDoc)
            lstscw_setcd.Add(stDate_c)
            lstscw_setdd.Add(stDate_d)
            lstscw_settrack.Add(stSetTraceDoc)
            lstscw_setmanu.Add(stSetManufactur)
            lstscw_setdoc.Add(stCalCert)
            ' The reader is closed at the end of each pass, so the next code's query starts with
            ' no reader open on the connection.
            rd.Close()
        Next

        ' Position is the only key to this result. The order is: set serials, weight serials,
        ' weight calibration dates, weight due dates, weight trace documents, laboratories, weight
        ' manufacturers, cal module certificates, set calibration dates, set due dates, set trace
        ' documents, set manufacturers, and calibrator certificates.
        results.Add(lstscw_setser)
        results.Add(lstscw_snt)
        results.Add(lstscw_cd)
        results.Add(lstscw_dd)
        results.Add(lstscw_track)
        results.Add(lstscw_cl)
        results.Add(lstscw_manu)
        results.Add(lstscw_doc)
        results.Add(lstscw_setcd)
        results.Add(lstscw_setdd)
        results.Add(lstscw_settrack)
        results.Add(lstscw_setmanu)
        results.Add(lstscw_setdoc)

        Return results

    End Function

End Class
