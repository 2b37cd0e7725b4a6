' Builds report field records for one calibration test point: the nominal input and output point
' text and remark, and the scale weights and weight sets used, with their models, dates, makers,
' trace documents and document links. Both methods work in two stages. A first Try block runs a
' query and collects row values into ArrayLists, then turns them into strings. A second Try block
' wraps those strings in RecordObj entries under a report group path, so a failed or skipped read
' still yields records, just with empty strings. Instance flags kept elsewhere in the partial
' class pick which query runs, which report groups receive the values, and whether missing weight
' data shows as "N/A".
Imports WelmeRex
Imports WelmeRex.CoreApplication
Imports WelmeRex.CoreApplication.ListServices
Imports WelmeRex.Constants
Imports WelmeRexExt
Imports WelmeRexExt.DataAccessServices
Imports WelmeRexExt.CoreApplication
Imports ElreTix
Imports Microsoft.SqlServer.ConnectionInfo

Partial Public Class ReportServices
  Inherits System.ComponentModel.Component
  Implements ValleRo.IReportServices

#Region "Private variables"
#End Region

#Region "Shared variables"
#End Region

#Region "Shared properties"
#End Region

#Region "Properties"
 
#End Region

#Region "Class methods"
#End Region


#Region "Class methods"
    ''' <summary>
    ''' Returns the nominal-point records for one point code. Only the first entry of each collected
    ''' list is reported, so a code with several rows shows just its first input, output and remark.
    ''' When _bSwitch is set, no query runs, but records are still emitted with empty strings. The
    ''' dummy flag emits the values into both report groups instead of the one chosen by the
    ''' instance flags.
    ''' </summary>
    Public Function GetNominalPointsForReports(ByVal dataConnection As ValleRo.IDataConnection, ByVal nominalPointCode As Integer, ByVal dummy As Boolean) As ValleRo.BxData.RecordObj() _
      Implements ValleRo.IReportServices.GetNominalPointsForReports
     ' Collects RecordObj entries in order; it is turned into a typed array only at the return.
     Dim bxRecords As New ArrayList
     Dim dbReader As IDataReader = Nothing

     ' These lists stay Nothing unless a query path fills them; the second stage treats Nothing
     ' the same as an empty list and reports an empty string.
     Dim alInpNP As ArrayList = Nothing
     Dim alOutpNP As ArrayList = Nothing
     Dim alNomRemark As ArrayList = Nothing
     Dim inputString As String
     Dim outputString As String
     Dim round As Boolean
     Dim sInpNP As String
     Dim sOutpNP As String
     Dim sNomRemark As String
     ' A slope of 1 is the starting value; it is replaced only on the slope-and-offset path and is
     ' not used by the user-defined path.
     Dim dSlope As Double = 1

     Try
      If Not _bSwitch Then
       ' The user-defined path reads finished input and output values from the TrFunc table. The
       ' other path reads nominal test points per entity role and passes them through the report
       ' slope.
       If _bUserDefinedTrFuncPoints Then
        'use the point in TrFunc table
        'first, check for rounding
        round = ValtaRa.Value.UseAwayFromZeroRounding
        With cmdGetUserDefinedTrFuncPointByCode
         .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
         DirectCast(.Parameters("CODE"), IDataParameter).Value = nominalPointCode
         ' Only the first row is used; the remaining rows are drained further down before the
         ' reader is closed.
         dbReader = .ExecuteReader(CommandBehavior.SingleResult)
         Try
          If dbReader.Read Then
           ' A per-point setting overrides the global rounding default only when the column holds
           ' a value. For example, global False and column True gives True; a null column keeps
           ' False.
           If Not (IsDBNull(dbReader("ROUNDAWAYFROMZERO"))) Then
            round = dbReader("ROUNDAWAYFROMZERO")
           End If
           ' All four columns must hold values, or none of the lists is created and all three
           ' reported strings end up empty. The remark is always an empty string on this path.
           If Not (IsDBNull(dbReader("INPUTVALUE"))) AndAlso Not (IsDBNull(dbReader("INPUTRESOLUTION"))) AndAlso Not (IsDBNull(dbReader("OUTPUTVALUE"))) AndAlso Not (IsDBNull(dbReader("OUTPUTRESOLUTION"))) Then
            alInpNP = New ArrayList
            alOutpNP = New ArrayList
            alNomRemark = New ArrayList
            ' The raw value is wrapped with the chosen rounding mode, and its resolution is set
            ' before ToString, so the text reflects both.
            Dim oValue As New ValtaRa.Value(CDbl(dbReader("INPUTVALUE")), round)
            oValue.Resolution = CInt(dbReader("INPUTRESOLUTION"))
            inputString = oValue.ToString
            alInpNP.Add(inputString)

            ' The same formatting is applied to the output value, using its own resolution column.
            oValue = New ValtaRa.Value(CDbl(dbReader("OUTPUTVALUE")), round)
            oValue.Resolution = CInt(dbReader("OUTPUTRESOLUTION"))
            outputString = oValue.ToString()
            alOutpNP.Add(outputString)
            alNomRemark.Add("")
           End If

           'read all points until end of reader
           While dbReader.Read
           End While
          End If
          ' The reader is closed on both the normal and the error route. The inner Catch discards
          ' the exception, so lists built before a failure are kept and the outer Try sees no
          ' error.
          If Not dbReader.IsClosed Then
           dbReader.Close()
          End If
         Catch
          ' Closing here keeps an exception raised while reading from leaving the reader open.
          If Not dbReader.IsClosed Then
           dbReader.Close()
          End If
         End Try
        End With
       Else

        ' nominal point with TrFunc Slope and Offset
        dSlope = GetReportSlope(dataConnection, nominalPointCode)

        'First read the definition for the input-nominal point
        With Me.cmdGetNominalTestPointsByCode
         ' The same command object is used for both roles. The connection and code are set again
         ' before each execution.
         .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
         DirectCast(.Parameters("CODE"), IDataParameter).Value = nominalPointCode
         ' The first execution asks for input-role points only.
         DirectCast(.Parameters("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Input

         ' The input reader is handed straight to GetNominalResultPoints, which builds the input
         ' list from it.
         dbReader = .ExecuteReader(CommandBehavior.SingleResult)
         'result array: first the input points
         alInpNP = Me.GetNominalResultPoints(dbReader, True, dSlope, alNomRemark)

         'repeat for output nominal point
         'Then read the definition for the output-nominal point
         With Me.cmdGetNominalTestPointsByCode
          .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
          ' The same code is used with the role switched to Output. This time no remark list is
          ' passed, so any remark can come only from the input call.
          DirectCast(.Parameters("CODE"), IDataParameter).Value = nominalPointCode
          DirectCast(.Parameters("ENTITYROLECODE"), IDataParameter).Value = ValtaRa.Constants.EntityRoles.Output

          ' Reassigning dbReader means the closing check at the end of the method refers to this
          ' output reader.
          dbReader = .ExecuteReader(CommandBehavior.SingleResult)

          'result array: then the output points
          alOutpNP = Me.GetNominalResultPoints(dbReader, False, dSlope)
         End With
         'end repeat for output nominal point
        End With
        'Commit not needed, always reading
       End If
      End If
     Catch
     End Try
     ' The second stage runs even if the first stage failed or was skipped, so the records are
     ' always built from whatever the lists hold.
     Try
      ' Only element 0 is used. For example, an input list of {"10.0", "20.0"} reports "10.0"; an
      ' empty list or Nothing reports "".
      If Not alInpNP Is Nothing Then
       If alInpNP.Count > 0 Then
        sInpNP = alInpNP.Item(0).ToString()
       Else
        sInpNP = ""
       End If
      Else
       sInpNP = ""
      End If
      ' The output text follows the same first-element rule as the input text.
      If Not alOutpNP Is Nothing Then
       If alOutpNP.Count > 0 Then
        sOutpNP = alOutpNP.Item(0).ToString()
       Else
        sOutpNP = ""
       End If
      Else
       sOutpNP = ""
      End If
      ' The remark list can still be Nothing after the slope path if the input call did not fill
      ' it; that case reports "".
      If Not alNomRemark Is Nothing Then
       If alNomRemark.Count > 0 Then
        sNomRemark = alNomRemark.Item(0).ToString()
       Else
        sNomRemark = ""
       End If
      Else
       sNomRemark = ""
      End If

      ' With dummy set, the same three values go to both the weighing and the process instrument
      ' groups, giving six records in all.
      If dummy Then
       Dim in_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                      "INPUTNOMINALPOINT", _
                                                      System.Type.GetType("System.String"), _
                                                      sInpNP, 1)
       bxRecords.Add(in_point)
       Dim out_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                       "OUTPUTNOMINALPOINT", _
                                                       System.Type.GetType("System.String"), _
                                                       sOutpNP, 1)
       bxRecords.Add(out_point)
       Dim nominal_remark As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                            "NOMINALREMARK", _
                                                            System.Type.GetType("System.String"), _
                                                            sNomRemark, 1)
       bxRecords.Add(nominal_remark)
       in_point = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                 "INPUTNOMINALPOINT", _
                                                 System.Type.GetType("System.String"), _
                                                 sInpNP, 1)
       bxRecords.Add(in_point)
       out_point = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                  "OUTPUTNOMINALPOINT", _
                                                  System.Type.GetType("System.String"), _
                                                  sOutpNP, 1)
       bxRecords.Add(out_point)
       nominal_remark = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                       "NOMINALREMARK", _
                                                       System.Type.GetType("System.String"), _
                                                       sNomRemark, 1)
       bxRecords.Add(nominal_remark)
      Else
       ' _bScale is tested first, so it wins if several flags are set. _bCheckList alone adds no
       ' nominal-point records. Otherwise the values go to the process instrument group.
       If _bScale Then
        Dim in_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                       "INPUTNOMINALPOINT", _
                                                       System.Type.GetType("System.String"), _
                                                       sInpNP, 1)
        bxRecords.Add(in_point)
        Dim out_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                        "OUTPUTNOMINALPOINT", _
                                                        System.Type.GetType("System.String"), _
                                                        sOutpNP, 1)
        bxRecords.Add(out_point)
        Dim nominal_remark As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                             "NOMINALREMARK", _
                                                             System.Type.GetType("System.String"), _
                                                             sNomRemark, 1)
        bxRecords.Add(nominal_remark)
       ElseIf _bCheckList Then
       Else
        ' This is the default group, used when neither the scale nor the checklist flag is set.
        Dim in_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                       "INPUTNOMINALPOINT", _
                                                       System.Type.GetType("System.String"), _
                                                       sInpNP, 1)
        bxRecords.Add(in_point)
        Dim out_point As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                        "OUTPUTNOMINALPOINT", _
                                                        System.Type.GetType("System.String"), _
                                                        sOutpNP, 1)
        bxRecords.Add(out_point)
        Dim nominal_remark As New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Process_Instruments", _
                                                             "NOMINALREMARK", _
                                                             System.Type.GetType("System.String"), _
                                                             sNomRemark, 1)
        bxRecords.Add(nominal_remark)
       End If
      End If
     Catch
     End Try
     ' Only the query paths open a reader, so the final close is skipped when _bSwitch is set or
     ' no reader was ever assigned.
     If Not _bSwitch AndAlso dbReader IsNot Nothing Then
      If Not dbReader.IsClosed Then
       dbReader.Close()
      End If
     End If
     ' ToArray with the element type gives an array that CType can cast to the typed RecordObj
     ' array.
     Return CType(bxRecords.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())
    End Function

    ''' <summary>
    ''' Returns the weight and weight-set records for one test point. The query runs only for
    ''' scales. Every other case, and any read failure, still returns the same weighing-instrument
    ''' records, with empty strings. Calibrator and calibration module codes found in the rows are
    ''' used to look up document links, which are joined into separate weight-set and weight link
    ''' fields.
    ''' </summary>
    Public Function GetScaleWeights(ByVal dataConnection As ValleRo.IDataConnection, ByVal testPointCode As Integer) As ValleRo.BxData.RecordObj() _
     Implements ValleRo.IReportServices.GetScaleWeights
        Dim bxRecords As New ArrayList
        Dim dbReader As IDataReader = Nothing

        ' Per-row values are collected here, in row order, before being folded into display
        ' strings.
        Dim alWeightsetModel As New ArrayList
        Dim alWeightModel As New ArrayList
        Dim alWeightCalDate As New ArrayList
        Dim alWeightDueDate As New ArrayList
        Dim alWeightTraceDoc As New ArrayList
        Dim alWeightCalLaboratory As New ArrayList
        Dim alWeightManufacturer As New ArrayList
        Dim alWeightsetCalDate As New ArrayList
        Dim alWeightsetDueDate As New ArrayList
        Dim alWeightsetTraceDoc As New ArrayList
        Dim alWeightsetManufacturer As New ArrayList
        Dim alDocLinkInstrWeights As New ArrayList
        Dim alDocLinkWeights As New ArrayList
        ' Only distinct codes go into these two lists; they drive the document link lookups after
        ' the row loop.
        Dim alCalModules As New ArrayList
        Dim alCalibrators As New ArrayList

        ' The strings start empty, so if the query does not run or throws, the second stage still
        ' builds every record with "".
        Dim sWeightsetModel As String = ""
        Dim sWeightModel As String = ""
        Dim sWeightCalDate As String = ""
        Dim sWeightDueDate As String = ""
        Dim sWeightTraceDoc As String = ""
        Dim sWeightCalLaboratory As String = ""
        Dim sWeightManufacturer As String = ""
        Dim sWeightsetCalDate As String = ""
        Dim sWeightsetDueDate As String = ""
        Dim sWeightsetTraceDoc As String = ""
        Dim sWeightsetManufacturer As String = ""
        Dim sDocLinkInstrWeights As String = ""
        Dim sDocLinkWeights As String = ""

        Try

            'First read the definition for the scale 2 weights
            If _bScale Then
                With Me.cmdGetScaleWeightsByCode
                    .TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                    DirectCast(.Parameters("CODE"), IDataParameter).Value = testPointCode

                    dbReader = .ExecuteReader(CommandBehavior.SingleResult)
                    ' Each row can add to several lists at once, so the lists grow independently
                    ' and do not always have the same length.
                    While dbReader.Read
                        ' A linear scan keeps calibrator codes distinct. For example, rows with
                        ' codes 5, 7, 5 give {5, 7}, so each calibrator's links are fetched once.
                        If Not (IsDBNull(dbReader("CALIBRATORCODE"))) Then
                            ' The scan is skipped for the first code only; both branches add a
                            ' code that is not yet present.
                            If alCalibrators.Count > 0 Then
                                Dim bExists As Boolean = False
                                For Each nCalCode As Integer In alCalibrators
                                    If nCalCode = CInt(dbReader("CALIBRATORCODE")) Then
                                        bExists = True
                                        Exit For
                                    End If
                                Next
                                If Not bExists Then
                                    alCalibrators.Add(dbReader("CALIBRATORCODE"))
                                End If
                            Else
                                alCalibrators.Add(dbReader("CALIBRATORCODE"))
                            End If
                        End If
                        ' Calibration module codes are kept distinct in the same way as calibrator
                        ' codes.
                        If Not (IsDBNull(dbReader("CALMODULECODE"))) Then
                            If alCalModules.Count > 0 Then
                                Dim bExists As Boolean = False
                                For Each nCalCode As Integer In alCalModules
                                    If nCalCode = CInt(dbReader("CALMODULECODE")) Then
                                        bExists = True
                                        Exit For
                                    End If
                                Next
                                If Not bExists Then
                                    alCalModules.Add(dbReader("CALMODULECODE"))
                                End If
                            Else
                                alCalModules.Add(dbReader("CALMODULECODE"))
                            End If
                        End If
                        ' The weight-set label joins model and serial number as "model : serial".
                        ' It uses whichever one is present, or "N/A" when both are missing and the
                        ' show-all flag is on. Otherwise it stays empty and the row adds no weight
                        ' set.
                        Dim sRowWeightsetModel As String = ""
                        If Not (IsDBNull(dbReader("SCALEWEIGHTSETMODEL"))) AndAlso Not (IsDBNull(dbReader("SCALEWEIGHTSETSERNO"))) Then
                            sRowWeightsetModel = dbReader("SCALEWEIGHTSETMODEL").ToString & " : " & dbReader("SCALEWEIGHTSETSERNO").ToString
                        ElseIf Not (IsDBNull(dbReader("SCALEWEIGHTSETMODEL"))) AndAlso (IsDBNull(dbReader("SCALEWEIGHTSETSERNO"))) Then
                            sRowWeightsetModel = dbReader("SCALEWEIGHTSETMODEL").ToString
                        ElseIf (IsDBNull(dbReader("SCALEWEIGHTSETMODEL"))) AndAlso Not (IsDBNull(dbReader("SCALEWEIGHTSETSERNO"))) Then
                            sRowWeightsetModel = dbReader("SCALEWEIGHTSETSERNO").ToString
                        Else
                            If _bShowAllReferenceDates Then
                                sRowWeightsetModel = "N/A"
                            End If
                        End If
                        ' Each weight-set label is added once, and its dates are read only from
                        ' the row that first brings it. If a date is missing while the show-all
                        ' flag is off, no date entry is added, so the date lists can then be
                        ' shorter than the label list.
                        If sRowWeightsetModel.Length > 0 AndAlso Not alWeightsetModel.Contains(sRowWeightsetModel) Then
                            alWeightsetModel.Add(sRowWeightsetModel)
                            ' IsDate also rejects values that are present but cannot be read as a
                            ' date; those are handled the same way as a null.
                            If Not (IsDBNull(dbReader("SCALEWEIGHTSETCALDATE"))) AndAlso IsDate(dbReader("SCALEWEIGHTSETCALDATE")) Then
                                alWeightsetCalDate.Add(CType(dbReader("SCALEWEIGHTSETCALDATE"), Date).ToShortDateString)
                            ElseIf _bShowAllReferenceDates Then
                                alWeightsetCalDate.Add("N/A")
                            End If

                            If Not (IsDBNull(dbReader("SCALEWEIGHTSETDUEDATE"))) AndAlso IsDate(dbReader("SCALEWEIGHTSETDUEDATE")) Then
                                alWeightsetDueDate.Add(CType(dbReader("SCALEWEIGHTSETDUEDATE"), Date).ToShortDateString)
                            ElseIf _bShowAllReferenceDates Then
                                alWeightsetDueDate.Add("N/A")
                            End If
                        End If
                        ' Weight labels use the same model and serial rules as weight sets, but
                        ' they are added for every row, with no duplicate check here.
                        If Not (IsDBNull(dbReader("SCALEWEIGHTMODEL"))) AndAlso Not (IsDBNull(dbReader("SCALEWEIGHTSERNO"))) Then
                            alWeightModel.Add(dbReader("SCALEWEIGHTMODEL").ToString & " : " & dbReader("SCALEWEIGHTSERNO").ToString)
                        ElseIf Not (IsDBNull(dbReader("SCALEWEIGHTMODEL"))) AndAlso (IsDBNull(dbReader("SCALEWEIGHTSERNO"))) Then
                            alWeightModel.Add(dbReader("SCALEWEIGHTMODEL").ToString)
                        ElseIf (IsDBNull(dbReader("SCALEWEIGHTMODEL"))) AndAlso Not (IsDBNull(dbReader("SCALEWEIGHTSERNO"))) Then
                            alWeightModel.Add(dbReader("SCALEWEIGHTSERNO").ToString)
                        Else
                            If _bShowAllReferenceDates Then
                                alWeightModel.Add("N/A")
                            End If
                        End If
                        ' Weight dates are taken per row, with the same null-or-not-a-date rule
                        ' and "N/A" placeholder as the weight-set dates.
                        If Not (IsDBNull(dbReader("SCALEWEIGHTCALDATE"))) AndAlso IsDate(dbReader("SCALEWEIGHTCALDATE")) Then
                            alWeightCalDate.Add(CType(dbReader("SCALEWEIGHTCALDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alWeightCalDate.Add("N/A")
                        End If
                        If Not (IsDBNull(dbReader("SCALEWEIGHTDUEDATE"))) AndAlso IsDate(dbReader("SCALEWEIGHTDUEDATE")) Then
                            alWeightDueDate.Add(CType(dbReader("SCALEWEIGHTDUEDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alWeightDueDate.Add("N/A")
                        End If
                        ' Trace document, laboratory and manufacturer values are added only when
                        ' present; these lists never get an "N/A" placeholder.
                        If Not (IsDBNull(dbReader("SCALEWEIGHTTRACEDOC"))) Then
                            alWeightTraceDoc.Add(dbReader("SCALEWEIGHTTRACEDOC").ToString)
                        End If
                        If Not (IsDBNull(dbReader("SCALEWEIGHTCALLABORATORY"))) Then
                            alWeightCalLaboratory.Add(dbReader("SCALEWEIGHTCALLABORATORY").ToString)
                        End If
                        If Not (IsDBNull(dbReader("SCALEWEIGHTMANUFACTURER"))) Then
                            alWeightManufacturer.Add(dbReader("SCALEWEIGHTMANUFACTURER").ToString)
                        End If
                        ' Weight-set trace documents and manufacturers are taken from every row,
                        ' not only from the row that first adds the weight set. A set that appears
                        ' on several rows can therefore add its value more than once.
                        If Not (IsDBNull(dbReader("SCALEWEIGHTSETTRACEDOC"))) Then
                            alWeightsetTraceDoc.Add(dbReader("SCALEWEIGHTSETTRACEDOC").ToString)
                        End If
                        If Not (IsDBNull(dbReader("SCALEWEIGHTSETMANUFACTUR"))) Then
                            alWeightsetManufacturer.Add(dbReader("SCALEWEIGHTSETMANUFACTUR").ToString)
                        End If
                    End While

                    ' Links for each calibrator are looked up under the calibrator parent type and
                    ' gathered for the weight-set document link field.
                    Dim nCalModCode As Integer = 0
                    For Each nCalModCode In alCalibrators
                        Dim arrReturnDocs As ArrayList
                        arrReturnDocs = Me.GetDocumentLinks(nCalModCode, _
                                                    ValtaRa.Constants.ParentTypes.CALIBRATOR, _
                                                    "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSDOCUMENTLINKXML", _
                                                    dataConnection)
                        alDocLinkInstrWeights.AddRange(arrReturnDocs)
                    Next

                    ' The same loop variable is reused for calibration module codes. Their links,
                    ' looked up under the calibration parent type, feed the weight document link
                    ' field.
                    nCalModCode = 0
                    For Each nCalModCode In alCalModules
                        Dim arrReturnDocs As ArrayList
                        arrReturnDocs = Me.GetDocumentLinks(nCalModCode, _
                                                    ValtaRa.Constants.ParentTypes.Calibration, _
                                                    "Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSDOCUMENTLINKXML", _
                                                    dataConnection)
                        alDocLinkWeights.AddRange(arrReturnDocs)
                    Next

                    ' Model and date lists are folded with the show-all flag passed through. Trace
                    ' document and manufacturer lists always get False.
                    sWeightsetModel = MakeListFromArray(alWeightsetModel, sWeightsetModel, _bShowAllReferenceDates)
                    sWeightsetCalDate = MakeListFromArray(alWeightsetCalDate, sWeightsetCalDate, _bShowAllReferenceDates)
                    sWeightsetDueDate = MakeListFromArray(alWeightsetDueDate, sWeightsetDueDate, _bShowAllReferenceDates)
                    sWeightsetTraceDoc = MakeListFromArray(alWeightsetTraceDoc, sWeightsetTraceDoc, False)
                    sWeightsetManufacturer = MakeListFromArray(alWeightsetManufacturer, sWeightsetManufacturer, False)
                    ' Calibrator links are joined into the weight-set link string.
                    For Each tempObj As Object In alDocLinkInstrWeights
                        ' A link is skipped when the same whole link is already in the joined
                        ' string. Links are joined with "; ".
                        If InStr("; " & sDocLinkInstrWeights & "; ", "; " & DirectCast(tempObj, ValleRo.BxData.RecordObj).Value.ToString() & "; ") = 0 Then
                            If sDocLinkInstrWeights.Length > 0 Then sDocLinkInstrWeights &= "; "
                            sDocLinkInstrWeights &= DirectCast(tempObj, ValleRo.BxData.RecordObj).Value.ToString()
                        End If
                    Next
                    sWeightModel = MakeListFromArray(alWeightModel, sWeightModel, _bShowAllReferenceDates)
                    sWeightCalDate = MakeListFromArray(alWeightCalDate, sWeightCalDate, _bShowAllReferenceDates)
                    sWeightDueDate = MakeListFromArray(alWeightDueDate, sWeightDueDate, _bShowAllReferenceDates)
                    sWeightTraceDoc = MakeListFromArray(alWeightTraceDoc, sWeightTraceDoc, False)
                    sWeightCalLaboratory = MakeListFromArray(alWeightCalLaboratory, sWeightCalLaboratory, False)
                    sWeightManufacturer = MakeListFromArray(alWeightManufacturer, sWeightManufacturer, False)
                    ' Calibration module links are joined into the weight link string with the
                    ' same whole-entry duplicate rule.
                    For Each tempObj As Object In alDocLinkWeights
                        ' Padding both sides with "; " makes the test match whole entries only.
                        ' With "A; AB" built, "A" is found as "; A; " and skipped, while "B" is
                        ' not found and is added, even though it occurs inside "AB".
                        If InStr("; " & sDocLinkWeights & "; ", "; " & DirectCast(tempObj, ValleRo.BxData.RecordObj).Value.ToString() & "; ") = 0 Then
                            If sDocLinkWeights.Length > 0 Then sDocLinkWeights &= "; "
                            sDocLinkWeights &= DirectCast(tempObj, ValleRo.BxData.RecordObj).Value.ToString()
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
        End Try
        ' This stage always runs, so the caller gets the same fixed set of fields whether or not
        ' the query ran. An exception part-way through stops the list at that point, because the
        ' Catch is empty.
        Try
            ' All records go to the weighing-instrument group, whatever the flags. Weight fields
            ' come first, then weight-set fields, each with its link field last.
            Dim weightsets As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                        "WEIGHTSETS", _
                                                        System.Type.GetType("System.String"), _
                                                        sWeightsetModel, 1)
            bxRecords.Add(weightsets)
            Dim weights As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTS", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightModel, 1)
            bxRecords.Add(weights)
            Dim weightCalDates As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSCALDATE", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightCalDate, 1)
            bxRecords.Add(weightCalDates)
            Dim weightDueDates As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSDUEDATE", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightDueDate, 1)
            bxRecords.Add(weightDueDates)
            Dim weightTraceDoc As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSTRACEDOC", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightTraceDoc, 1)
            bxRecords.Add(weightTraceDoc)
            Dim weightCalLab As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSCALLABORATORY", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightCalLaboratory, 1)
            bxRecords.Add(weightCalLab)
            Dim weightManuf As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSMANUFACTURER", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightManufacturer, 1)
            bxRecords.Add(weightManuf)
            ' The weight link field takes the links found through calibration module codes.
            Dim weightDocLink As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSDOCUMENTLINKXML", _
                                                    System.Type.GetType("System.String"), _
                                                    sDocLinkWeights, 1)
            bxRecords.Add(weightDocLink)
            Dim weightsetCalDates As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSCALDATE", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightsetCalDate, 1)
            bxRecords.Add(weightsetCalDates)
            Dim weightsetDueDates As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSDUEDATE", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightsetDueDate, 1)
            bxRecords.Add(weightsetDueDates)
            Dim weightsetTraceDoc As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSTRACEDOC", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightsetTraceDoc, 1)
            bxRecords.Add(weightsetTraceDoc)
            Dim weightsetManuf As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSMANUFACTURER", _
                                                    System.Type.GetType("System.String"), _
                                                    sWeightsetManufacturer, 1)
            bxRecords.Add(weightsetManuf)
            ' The weight-set link field takes the links found through calibrator codes.
            Dim weightsetDocLink As ValleRo.BxData.RecordObj = New ValleRo.BxData.RecordObj("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", _
                                                    "WEIGHTSETSDOCUMENTLINKXML", _
                                                    System.Type.GetType("System.String"), _
                                                    sDocLinkInstrWeights, 1)
            bxRecords.Add(weightsetDocLink)

        Catch ex As Exception
        End Try
        ' A reader exists only when the scale query ran, so the close is tied to the same flag.
        If _bScale AndAlso dbReader IsNot Nothing Then
            If Not dbReader.IsClosed Then
                dbReader.Close()
            End If
        End If
        ' The ArrayList is cast to the typed array the interface requires; it is empty only if the
        ' first record failed to build.
        Return CType(bxRecords.ToArray(GetType(ValleRo.BxData.RecordObj)), ValleRo.BxData.RecordObj())
    End Function
#End Region

End Class
