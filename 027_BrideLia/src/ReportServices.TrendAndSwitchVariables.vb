' Collects the fields that a history trend repeat refers to, and builds the text about calibrators
' and modules for the switch set or reset points of a certificate. GetHistoryTrendVariables runs
' four commands keyed on the repeat code and joins their field lists into one list.
' GetSwitchReferencesForCertificateVariables goes from the repeat to its subrepeat codes, from
' each of those to its switch point codes, and from each switch point to rows of calibrator and
' module data. It folds those rows into seventeen strings and returns them in a fixed order. Both
' methods use command fields of the class, giving each command the caller's connection before it
' runs, and the switch method closes each of its readers before it runs its next command.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports ValleRo
Imports FensaVik
Imports ValtaRa
Imports WelmeRex
Imports SelsaRel
Imports AldeNex.Aux
Imports QualeRiaCS
Imports CytaTor
Imports TalbedexCommonInterface
Imports TableID = ValtaRa.Constants.TableID
Imports FieldID = ValtaRa.Constants.FieldID
Partial Public Class ReportServices : Inherits Component : Implements ValleRo.IReportServices

#Region "auto generated"

#End Region

    'collects the history trend variables needed to generate the chart data
    'returns a list of the fields referenced in the history trend repeat
    Public Function GetHistoryTrendVariables(ByVal dataConnection As ValleRo.IDataConnection, _
                                             ByVal repeatCode As Integer, _
                                             ByVal dummy As Boolean) As ArrayList Implements ValleRo.IReportServices.GetHistoryTrendVariables
        ' Holds the result. Each of the four reads appends to it in turn, so event fields come
        ' first, then calrepeat fields, then procedure fields, then entity fields.
        Dim returnString As New ArrayList
        ' Shared by all four reads, so whatever each reader adds to it is visible to the reads
        ' that follow. It is never returned to the caller.
        Dim alNotDocumented As New ArrayList

        ' select all events referenced in history trend repeat
        cmdSelResHisEvent.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' The same repeat code keys all four commands, so the four lists describe one repeat.
        cmdSelResHisEvent.Parameters("CODE").Value = repeatCode
        ' The reader is passed on without being closed here. The dummy flag goes through to the
        ' helper unchanged.
        returnString.AddRange( _
            ReadFieldsFromDataset("HistoryTrend", cmdSelResHisEvent.ExecuteReader(CommandBehavior.SingleResult), dummy, alNotDocumented) _
        )
        ' select all calrepeats referenced in history trend repeat
        cmdSelResHisCalrepeat.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisCalrepeat.Parameters("CODE").Value = repeatCode
        returnString.AddRange( _
            ReadFieldsFromDataset("HistoryTrend", cmdSelResHisCalrepeat.ExecuteReader(CommandBehavior.SingleResult), dummy, alNotDocumented) _
        )
        ' select all procedures referenced in history trend repeat
        cmdSelResHisProcedure.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisProcedure.Parameters("CODE").Value = repeatCode
        ' Procedures are read under the "Procedure" label instead of "HistoryTrend". Events and
        ' calrepeats share the "HistoryTrend" label.
        returnString.AddRange( _
            ReadFieldsFromDataset("Procedure", cmdSelResHisProcedure.ExecuteReader(CommandBehavior.SingleResult), dummy, alNotDocumented) _
        )
        ' select all entities referenced in history trend repeat
        cmdSelResHisEntity.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResHisEntity.Parameters("CODE").Value = repeatCode
        ' Entities go through a separate reader helper under the "Function" label.
        returnString.AddRange( _
            ReadEntityFieldsFromDataset( _
                "Function", _
                cmdSelResHisEntity.ExecuteReader(CommandBehavior.SingleResult), dummy, alNotDocumented _
            ) _
        )

        ' If none of the four queries finds a row, the result holds whatever the helpers return
        ' for empty readers.
        Return returnString
    End Function

    ''' <summary>
    ''' The result always has seventeen entries in the order added at the end of this method,
    ''' including when no rows are found. In that case every entry stays at its starting empty
    ''' string, unless MakeListFromArray turns an empty list into something else.
    ''' </summary>
    Private Function GetSwitchReferencesForCertificateVariables(ByVal repeatCode As Integer, _
                                                                ByVal isSetPoint As Boolean, _
                                                                ByVal dataConnection As ValleRo.IDataConnection) As ArrayList
        ' The prefix is joined to the document link column names given to GetDocumentLinks. For
        ' example, a set point gives "SETCAL_DOCUMENTLINKXML" and a reset point gives
        ' "RESETCAL_DOCUMENTLINKXML".
        Dim sIsSetPoint As String = ""
        If isSetPoint Then
            sIsSetPoint = "SET"
        Else
            sIsSetPoint = "RESET"
        End If
        ' The string variables below are declared once and outlive all the loops. Each one is fed
        ' back into MakeListFromArray or the link joins, so one value is built up across every
        ' subrepeat and switch point.
        Dim returnArray As New ArrayList
        Dim drSwitch As IDataReader
        Dim sCalibratorsList As String = ""
        Dim sAssetnumber As String = ""
        Dim sCalLaboratory As String = ""
        Dim sManufacturer As String = ""
        Dim sAssetLocation As String = ""
        Dim sTraceDocNumber As String = ""
        Dim sAdditionalDocuments As String = ""
        Dim sModuleList As String = ""
        Dim sModuleAssetnumber As String = ""
        Dim sModuleLaboratory As String = ""
        Dim sModuleManufacturer As String = ""
        Dim sModuleLocation As String = ""
        Dim sModuleTraceDocNumber As String = ""
        Dim sModuleAdditionalDocuments As String = ""
        Dim sConnectorList As String = ""
        Dim sCalIntervalList As String = ""
        Dim sModuleIntervalList As String = ""
        ' Filled completely before the outer loop starts, so the first reader is closed before any
        ' other command runs.
        Dim alRepeatCodes As New ArrayList
        ' These two lists live for the whole call. A calibrator or module that has already been
        ' seen at one switch point is therefore not listed again at any later switch point.
        Dim alListedCalibrators As New ArrayList
        Dim alListedModules As New ArrayList

        ' The two OleDbCommand fields get the connection assigned directly. The TalbedexDbCommand
        ' fields get it through TalbedexDbSetDbInfo.
        cmdGetAllRepeatCodesByRepeatCode.Connection = dataConnection.DbConnection
        ' Only this first query uses the repeatCode parameter as given. The For Each below reuses
        ' the same name as its loop variable.
        cmdGetAllRepeatCodesByRepeatCode.Parameters("CODE").Value = repeatCode
        'loop through all subrepeats
        drSwitch = cmdGetAllRepeatCodesByRepeatCode.ExecuteReader(CommandBehavior.SingleResult)
        ' Rows with a null REPEATCODE are skipped. Duplicate codes are kept, so a code returned
        ' twice is processed twice.
        While drSwitch.Read()
            If Not (IsDBNull(drSwitch.Item("REPEATCODE"))) Then
                alRepeatCodes.Add((CType(drSwitch.Item("REPEATCODE"), Integer)))
            End If
        End While
        ' Closing the reader here frees the connection and the drSwitch variable for the switch
        ' point query.
        drSwitch.Close()

        ' The parameter is overwritten on each pass with one subrepeat code taken from
        ' alRepeatCodes.
        For Each repeatCode In alRepeatCodes
            cmdGetSwitchPointCodes.Connection = dataConnection.DbConnection
            cmdGetSwitchPointCodes.Parameters("REPEATCODE").Value = repeatCode
            'loop through all switch points
            drSwitch = cmdGetSwitchPointCodes.ExecuteReader(CommandBehavior.SingleResult)
            ' Codes are collected first and the reader is closed before any switch point is
            ' queried.
            Dim alSwitchPointCodes As New ArrayList
            While drSwitch.Read()
                If Not (IsDBNull(drSwitch.Item("CODE"))) Then
                    alSwitchPointCodes.Add((CType(drSwitch.Item("CODE"), Integer)))
                End If
            End While
            drSwitch.Close()

            For Each switchPointCode As Integer In alSwitchPointCodes
                cmdGetSwitchReferencesByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetSwitchReferencesByCode.Parameters("CODE").Value = switchPointCode
                If isSetPoint Then
                    ' The flag is passed to the query as 1 or 0, not as a Boolean.
                    cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT").Value = 1
                Else
                    cmdGetSwitchReferencesByCode.Parameters("ISSETPOINT").Value = 0
                End If
                drSwitch = cmdGetSwitchReferencesByCode.ExecuteReader(CommandBehavior.SingleResult)
                ' These per-switch-point lists start empty for each switch point. Only the two
                ' "Listed" lists and the strings carry over between switch points.
                Dim alDischargeAssetnumber As New ArrayList
                Dim alDischargeAssetLocation As New ArrayList
                Dim alDischargeDueDate As New ArrayList
                Dim alDischargeCalDate As New ArrayList
                Dim alDischargeCalDocNumber As New ArrayList
                Dim alDischargeCalInterval As New ArrayList
                Dim alDischargeCalManufacturer As New ArrayList
                Dim alDischargeDocumentLinks As New ArrayList
                Dim alDischargeCalibratorCodes As New ArrayList
                Dim alDischargeModuleAssetnumber As New ArrayList
                Dim alDischargeModuleAssetLocation As New ArrayList
                Dim alDischargeModuleDueDate As New ArrayList
                Dim alDischargeModuleCalDate As New ArrayList
                Dim alDischargeModuleCalDocNumber As New ArrayList
                Dim alDischargeModuleCalLaboratory As New ArrayList
                Dim alDischargeModuleCalManufacturer As New ArrayList
                Dim alDischargeModuleDocumentLinks As New ArrayList
                Dim alDischargeModuleCodes As New ArrayList
                Dim alDischargeModuleInterval As New ArrayList
                While drSwitch.Read()
                    If Not (IsDBNull(drSwitch.Item("CALIBRATORCODE"))) Then
                        Dim bAlreadyExists As Boolean
                        ' Keeps alDischargeCalibratorCodes free of duplicates with a linear scan,
                        ' comparing the code as an Integer. For example, rows with codes 7, 7, 9
                        ' leave the list as 7, 9. The empty-list branch just adds the code.
                        If (alDischargeCalibratorCodes.Count > 0) Then
                            bAlreadyExists = False
                            For Each CalibratorCode As Integer In alDischargeCalibratorCodes
                                If (CalibratorCode = CType(drSwitch.Item("CALIBRATORCODE"), Integer)) Then
                                    bAlreadyExists = True
                                    Exit For
                                End If
                            Next
                            If (Not bAlreadyExists) Then
                                alDischargeCalibratorCodes.Add(drSwitch.Item("CALIBRATORCODE"))
                            End If
                        Else
                            alDischargeCalibratorCodes.Add(drSwitch.Item("CALIBRATORCODE"))
                        End If
                    End If
                    ' Same duplicate-free rule as for calibrator codes, applied to module codes.
                    If Not (IsDBNull(drSwitch.Item("CALMODULECODE"))) Then
                        Dim bAlreadyExists As Boolean
                        If (alDischargeModuleCodes.Count > 0) Then
                            bAlreadyExists = False
                            For Each ModuleCode As Integer In alDischargeModuleCodes
                                If (ModuleCode = CType(drSwitch.Item("CALMODULECODE"), Integer)) Then
                                    bAlreadyExists = True
                                    Exit For
                                End If
                            Next
                            If (Not bAlreadyExists) Then
                                alDischargeModuleCodes.Add(drSwitch.Item("CALMODULECODE"))
                            End If
                        Else
                            alDischargeModuleCodes.Add(drSwitch.Item("CALMODULECODE"))
                        End If
                    End If

                    Dim sCalibratorMoC As String = ""
                    ' Builds the key for a calibrator from model and serial number. Model "M1"
                    ' with serial "42" gives "M1 : 42", model only gives "M1", serial only gives
                    ' "42", and neither gives "", which the length test below skips.
                    If Not (IsDBNull(drSwitch.Item("CAL_MODEL"))) AndAlso Not (IsDBNull(drSwitch.Item("CAL_SERNO"))) Then
                        sCalibratorMoC = drSwitch.Item("CAL_MODEL").ToString + " : " + drSwitch.Item("CAL_SERNO").ToString
                    ElseIf Not (IsDBNull(drSwitch.Item("CAL_MODEL"))) AndAlso (IsDBNull(drSwitch.Item("CAL_SERNO"))) Then
                        sCalibratorMoC = drSwitch.Item("CAL_MODEL").ToString
                    ElseIf (IsDBNull(drSwitch.Item("CAL_MODEL"))) AndAlso Not (IsDBNull(drSwitch.Item("CAL_SERNO"))) Then
                        sCalibratorMoC = drSwitch.Item("CAL_SERNO").ToString
                    End If
                    ' A calibrator's dates and interval are taken only from the first row that
                    ' names it. The test runs against alListedCalibrators, which carries over
                    ' across every subrepeat and switch point, so a calibrator is listed once per
                    ' certificate. Whole entries are compared, so "M1" and "M1 : 42" are both
                    ' listed.
                    If ((sCalibratorMoC.Length > 0) _
                            AndAlso ((Not alDischargeAssetnumber.Contains(sCalibratorMoC)) _
                            AndAlso (Not alListedCalibrators.Contains(sCalibratorMoC)))) Then
                        alDischargeAssetnumber.Add(sCalibratorMoC)
                        alListedCalibrators.Add(sCalibratorMoC)

                        ' When the flag is set, every calibrator that passes the test adds exactly
                        ' one entry each to the calibration date, due date and interval lists.
                        ' Those three lists then have the same count as alDischargeAssetnumber.
                        ' When the flag is not set, missing or non-date values add nothing, so the
                        ' counts can differ.
                        If Not (IsDBNull((drSwitch.Item("CAL_CALDATE")))) AndAlso IsDate(drSwitch.Item("CAL_CALDATE")) Then
                            ' The date is turned into text with the current culture's short date
                            ' format.
                            alDischargeCalDate.Add(CType(drSwitch.Item("CAL_CALDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeCalDate.Add("N/A")
                        End If
                        If Not (IsDBNull((drSwitch.Item("CAL_DUEDATE")))) AndAlso IsDate(drSwitch.Item("CAL_DUEDATE")) Then
                            alDischargeDueDate.Add(CType(drSwitch.Item("CAL_DUEDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeDueDate.Add("N/A")
                        End If

                        ' An interval needs both the number and the unit, for example 12 and
                        ' "months" give "12 months". A row missing either one counts as absent.
                        If Not (IsDBNull((drSwitch.Item("CAL_INTERVAL")))) AndAlso Not (IsDBNull((drSwitch.Item("CAL_INTERVALUNIT")))) Then
                            alDischargeCalInterval.Add(drSwitch.Item("CAL_INTERVAL").ToString + " " + drSwitch.Item("CAL_INTERVALUNIT").ToString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeCalInterval.Add("N/A")
                        End If
                    End If
                    ' These three columns are collected for every row, including rows whose
                    ' calibrator was already listed, so the same value can be added more than
                    ' once.
                    If Not (IsDBNull(drSwitch.Item("CAL_ASSETNUMBER"))) Then
                        alDischargeAssetLocation.Add(drSwitch.Item("CAL_ASSETNUMBER").ToString)
                    End If
                    If Not (IsDBNull(drSwitch.Item("CAL_TRACEDOC"))) Then
                        alDischargeCalDocNumber.Add(drSwitch.Item("CAL_TRACEDOC").ToString)
                    End If
                    If Not (IsDBNull(drSwitch.Item("CAL_MANUFACTURER"))) Then
                        alDischargeCalManufacturer.Add(drSwitch.Item("CAL_MANUFACTURER").ToString)
                    End If

                    ' Modules follow the same rule as calibrators: dates and interval come only
                    ' from the first row naming the module, checked against alListedModules across
                    ' the whole certificate.
                    Dim sModuleMoC As String = ""
                    ' The module key is built the same way as the calibrator key, from MOD_MODEL
                    ' and MOD_SERNO.
                    If Not (IsDBNull(drSwitch.Item("MOD_MODEL"))) AndAlso Not (IsDBNull(drSwitch.Item("MOD_SERNO"))) Then
                        sModuleMoC = drSwitch.Item("MOD_MODEL").ToString + " : " + drSwitch.Item("MOD_SERNO").ToString
                    ElseIf Not (IsDBNull(drSwitch.Item("MOD_MODEL"))) AndAlso (IsDBNull(drSwitch.Item("MOD_SERNO"))) Then
                        sModuleMoC = drSwitch.Item("MOD_MODEL").ToString
                    ElseIf (IsDBNull(drSwitch.Item("MOD_MODEL"))) AndAlso Not (IsDBNull(drSwitch.Item("MOD_SERNO"))) Then
                        sModuleMoC = drSwitch.Item("MOD_SERNO").ToString
                    End If
                    If ((sModuleMoC.Length > 0) _
                            AndAlso ((Not alDischargeModuleAssetnumber.Contains(sModuleMoC)) _
                            AndAlso (Not alListedModules.Contains(sModuleMoC)))) Then
                        alDischargeModuleAssetnumber.Add(sModuleMoC)
                        alListedModules.Add(sModuleMoC)

                        ' Module dates and intervals follow the same "N/A" rule as calibrator
                        ' dates, driven by _bShowAllReferenceDates.
                        If Not (IsDBNull((drSwitch.Item("MOD_CALDATE")))) AndAlso IsDate(drSwitch.Item("MOD_CALDATE")) Then
                            alDischargeModuleCalDate.Add(CType(drSwitch.Item("MOD_CALDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeModuleCalDate.Add("N/A")
                        End If
                        If Not (IsDBNull((drSwitch.Item("MOD_DUEDATE")))) AndAlso IsDate(drSwitch.Item("MOD_DUEDATE")) Then
                            alDischargeModuleDueDate.Add(CType(drSwitch.Item("MOD_DUEDATE"), Date).ToShortDateString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeModuleDueDate.Add("N/A")
                        End If

                        If Not (IsDBNull((drSwitch.Item("MOD_INTERVAL")))) AndAlso Not (IsDBNull((drSwitch.Item("MOD_INTERVALUNIT")))) Then
                            alDischargeModuleInterval.Add(drSwitch.Item("MOD_INTERVAL").ToString + " " + drSwitch.Item("MOD_INTERVALUNIT").ToString)
                        ElseIf _bShowAllReferenceDates Then
                            alDischargeModuleInterval.Add("N/A")
                        End If
                    End If
                    ' Like the calibrator columns, these four are added for every row, with no
                    ' check for duplicates.
                    If Not (IsDBNull(drSwitch.Item("MOD_ASSETNUMBER"))) Then
                        alDischargeModuleAssetLocation.Add(drSwitch.Item("MOD_ASSETNUMBER").ToString)
                    End If
                    If Not (IsDBNull(drSwitch.Item("MOD_TRACEDOC"))) Then
                        alDischargeModuleCalDocNumber.Add(drSwitch.Item("MOD_TRACEDOC").ToString)
                    End If
                    If Not (IsDBNull(drSwitch.Item("MOD_CALLABORATORY"))) Then
                        alDischargeModuleCalLaboratory.Add(drSwitch.Item("MOD_CALLABORATORY").ToString)
                    End If
                    If Not (IsDBNull(drSwitch.Item("MOD_MANUFACTURER"))) Then
                        alDischargeModuleCalManufacturer.Add(drSwitch.Item("MOD_MANUFACTURER").ToString)
                    End If

                    ' This runs once per row for every calibrator code gathered so far at this
                    ' switch point, so the same links are added repeatedly. The check at join time
                    ' drops the repeats.
                    For Each iCalibratorCode As Integer In alDischargeCalibratorCodes
                        ' Calibrator links are fetched under the calibrator parent type, the
                        ' "Switches" path and the CAL column. Module links below use the module
                        ' type, the "Process_Switches" path and the MOD column.
                        alDischargeDocumentLinks.AddRange(GetDocumentLinks(iCalibratorCode, ValtaRa.Constants.ParentTypes.CALIBRATOR, "Calibration.Calibration_Points_in_Colums.Switches", sIsSetPoint & "CAL_DOCUMENTLINKXML", dataConnection))
                    Next
                    For Each iModuleCode As Integer In alDischargeModuleCodes
                        alDischargeModuleDocumentLinks.AddRange(GetDocumentLinks(iModuleCode, ValtaRa.Constants.ParentTypes.CALMODULE, "Calibration.Calibration_Points_in_Colums.Process_Switches", sIsSetPoint & "MOD_DOCUMENTLINKXML", dataConnection))
                    Next
                End While
                ' Each call passes the previous string back in together with this switch point's
                ' list. Only the key and date lists get _bShowAllReferenceDates; plain columns
                ' always get False.
                sCalibratorsList = MakeListFromArray(alDischargeAssetnumber, sCalibratorsList, _bShowAllReferenceDates)
                sAssetnumber = MakeListFromArray(alDischargeAssetLocation, sAssetnumber, False)
                ' The calibration date list is stored in sAssetLocation and the due date list in
                ' sCalLaboratory. Those variable names decide where each list ends up in the
                ' returned array.
                sAssetLocation = MakeListFromArray(alDischargeCalDate, sAssetLocation, _bShowAllReferenceDates)
                sCalLaboratory = MakeListFromArray(alDischargeDueDate, sCalLaboratory, _bShowAllReferenceDates)
                sTraceDocNumber = MakeListFromArray(alDischargeCalDocNumber, sTraceDocNumber, False)
                sManufacturer = MakeListFromArray(alDischargeCalManufacturer, sManufacturer, False)
                sCalIntervalList = MakeListFromArray(alDischargeCalInterval, sCalIntervalList, _bShowAllReferenceDates)
                ' Links are joined with "; " and skipped when the whole link is already in the
                ' accumulated string.
                For Each DocumentLink As Object In alDischargeDocumentLinks
                    ' Both sides are wrapped in "; " so that only whole links match. For example,
                    ' with "a; b" stored, the link "b" is found in "; a; b; " and skipped, but
                    ' "ab" is not found and is appended to give "a; b; ab". InStr returns 0 when
                    ' there is no match. On an empty string the first link is added without a
                    ' separator.
                    If (InStr("; " & sAdditionalDocuments & "; ", "; " & CType(DocumentLink, ValleRo.BxData.RecordObj).Value.ToString & "; ") = 0) Then
                        If (sAdditionalDocuments.Length > 0) Then
                            sAdditionalDocuments += "; "
                        End If
                        sAdditionalDocuments += CType(DocumentLink, ValleRo.BxData.RecordObj).Value.ToString
                    End If
                Next
                ' Module values are built the same way as the calibrator values above. Each
                ' variable's place in the returned array is fixed by the order of the Add calls at
                ' the end.
                sModuleList = MakeListFromArray(alDischargeModuleAssetnumber, sModuleList, _bShowAllReferenceDates)
                sModuleAssetnumber = MakeListFromArray(alDischargeModuleAssetLocation, sModuleAssetnumber, False)
                sModuleLocation = MakeListFromArray(alDischargeModuleCalDate, sModuleLocation, _bShowAllReferenceDates)
                sModuleLaboratory = MakeListFromArray(alDischargeModuleDueDate, sModuleLaboratory, _bShowAllReferenceDates)
                sModuleTraceDocNumber = MakeListFromArray(alDischargeModuleCalDocNumber, sModuleTraceDocNumber, False)
                ' The module laboratory list goes into sModuleManufacturer.
                sModuleManufacturer = MakeListFromArray(alDischargeModuleCalLaboratory, sModuleManufacturer, False)
                ' The module manufacturer list goes into sModuleAdditionalDocuments.
                sModuleAdditionalDocuments = MakeListFromArray(alDischargeModuleCalManufacturer, sModuleAdditionalDocuments, False)
                sModuleIntervalList = MakeListFromArray(alDischargeModuleInterval, sModuleIntervalList, _bShowAllReferenceDates)
                ' Module document links go into sConnectorList with the same "; " join and
                ' whole-link check.
                For Each SwitchModuleDocumentLink As Object In alDischargeModuleDocumentLinks
                    If (InStr("; " & sConnectorList & "; ", "; " & CType(SwitchModuleDocumentLink, ValleRo.BxData.RecordObj).Value.ToString & "; ") = 0) Then
                        If (sConnectorList.Length > 0) Then
                            sConnectorList += "; "
                        End If
                        sConnectorList += CType(SwitchModuleDocumentLink, ValleRo.BxData.RecordObj).Value.ToString
                    End If
                Next
                ' Closed only after this switch point's strings are built. The next pass, or the
                ' next subrepeat's switch point query, can then reuse drSwitch.
                drSwitch.Close()
            Next
        Next
        ' Callers read these entries by position, so adding, removing or reordering an Add changes
        ' what every later index means.
        returnArray.Add(sCalibratorsList)
        returnArray.Add(sAssetnumber)
        returnArray.Add(sAssetLocation)
        returnArray.Add(sCalLaboratory)
        returnArray.Add(sTraceDocNumber)
        returnArray.Add(sManufacturer)
        returnArray.Add(sAdditionalDocuments)
        returnArray.Add(sModuleList)
        returnArray.Add(sModuleAssetnumber)
        returnArray.Add(sModuleLocation)
        returnArray.Add(sModuleLaboratory)
        returnArray.Add(sModuleTraceDocNumber)
        returnArray.Add(sModuleManufacturer)
        returnArray.Add(sModuleAdditionalDocuments)
        returnArray.Add(sConnectorList)
        returnArray.Add(sCalIntervalList)
        returnArray.Add(sModuleIntervalList)
        ' With no subrepeat codes, or no switch points, none of the loops run and every one of the
        ' seventeen entries is an empty string.
        Return returnArray
    End Function

End Class
