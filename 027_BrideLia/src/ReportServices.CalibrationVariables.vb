' Gathers calibration report fields for one result into a caller-supplied list. Each query command
' is bound to the connection, given a CODE parameter and executed, and its rows are turned into
' fields by ReadFieldsFromDataset and appended to recordArray. CODE is -1 whenever dummy is set or
' the relevant module flag (_bSwitch, _bScale, _bStandardCalibration, _bCheckList) is off;
' otherwise it is the real code. Result-level queries always run; per-test-point queries run only
' when includeTestPoints is set.
Imports ValleRo

Partial Public Class ReportServices
      Inherits System.ComponentModel.Component
      Implements ValleRo.IReportServices

#Region "Constants and Variables"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Appends to recordArray rather than building a new list, so fields already present stay ahead
    ''' of the calibration fields. excludeArray and dummy are passed unchanged to every
    ''' ReadFieldsFromDataset call. testPointCode keys the test-point sections and
    ''' nominalTestPointCode keys only the final nominal section.
    ''' </summary>
    Private Function DefineCalibrationVariablesForReport(ByVal dummy As Boolean, _
                                                         ByVal includeTestPoints As Boolean, _
                                                         ByVal repeatObj As RenleRo.Result, _
                                                         ByVal testPointCode As Integer, _
                                                         ByVal nominalTestPointCode As Integer, _
                                                         ByVal recordArray As ArrayList, _
                                                         ByVal excludeArray As ArrayList, _
                                                         ByVal dataConnection As IDataConnection) As ArrayList

        ' The command is bound to this call's connection before its parameter is set and it is
        ' executed, and each command below repeats that order.
        cmdSelResSwiSetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        ' Example: with dummy False, _bSwitch True and RepeatCode 42, CODE is 42. With dummy True,
        ' CODE is -1 whatever the flag says.
        cmdSelResSwiSetCalib.Parameters("CODE").Value = If(dummy, -1, _
                                              If(_bSwitch, repeatObj.RepeatCode, -1))
        ' Fields are appended in query order, so their position in recordArray follows the
        ' sequence of this method. All five result-level queries use the "Calibration.Results"
        ' prefix.
        recordArray.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiSetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        ' The reset query uses the same _bSwitch gate and RepeatCode as the set query above.
        cmdSelResSwiResetCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResSwiResetCalib.Parameters("CODE").Value = If(dummy, -1, _
                                              If(_bSwitch, repeatObj.RepeatCode, -1))
        recordArray.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResSwiResetCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        ' Scale weights are gated by _bScale instead of the switch flag.
        cmdSelResScaWeights.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResScaWeights.Parameters("CODE").Value = If(dummy, -1, _
                                                 If(_bScale, repeatObj.RepeatCode, -1))
        recordArray.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResScaWeights.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        ' Input and output calibration both depend on _bStandardCalibration.
        cmdSelResRegInputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResRegInputCalib.Parameters("CODE").Value = If(dummy, -1, _
                      If(_bStandardCalibration, repeatObj.RepeatCode, -1))
        recordArray.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegInputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        cmdSelResRegOutputCalib.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
        cmdSelResRegOutputCalib.Parameters("CODE").Value = If(dummy, -1, _
                 If(_bStandardCalibration, repeatObj.RepeatCode, -1))
        recordArray.AddRange(ReadFieldsFromDataset("Calibration.Results", cmdSelResRegOutputCalib.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

        ' From here on, CODE comes from testPointCode rather than repeatObj.RepeatCode.
        If includeTestPoints Then
            ' Add Test Point fields 
            If repeatObj.IsAverage Then
                ' Read Average Test Point record
                cmdGetAverageTestPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                ' Average results read from the average commands. Both branches emit fields under
                ' the same Process_Instruments and Switches prefixes.
                cmdGetAverageTestPointsByCode.Parameters("CODE").Value = If(dummy, -1, _
                               If(_bStandardCalibration, testPointCode, -1))
                recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Process_Instruments", cmdGetAverageTestPointsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))

                ' Read Average Switch record
                cmdGetAverageSwitchPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetAverageSwitchPointsByCode.Parameters("CODE").Value = If(dummy, -1, _
                               If(_bSwitch, testPointCode, -1))
                recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Switches", cmdGetAverageSwitchPointsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))
            Else
                ' Read Standard Test Point record
                cmdGetTestPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetTestPointsByCode.Parameters("CODE").Value = If(dummy, -1, _
                          If(_bStandardCalibration, testPointCode, -1))
                ' Unlike the average branch, the standard reads pass True and dataConnection as
                ' extra arguments to ReadFieldsFromDataset.
                recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Process_Instruments", cmdGetTestPointsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray, True, dataConnection))

                ' Read Switch record
                cmdGetSwitchPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
                cmdGetSwitchPointsByCode.Parameters("CODE").Value = If(dummy, -1, _
                               If(_bSwitch, testPointCode, -1))
                recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Switches", cmdGetSwitchPointsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray, True, dataConnection))
            End If

            ' Add Regular Reference calibration fields

            recordArray.AddRange(GetRegularReferences(dataConnection, _
                                            If(dummy, -1, _
                                            If(_bStandardCalibration, testPointCode, -1)), _
                                            True))

            ' This is the same call as above with the same code. Only the final Boolean differs:
            ' True first, then False.
            recordArray.AddRange(GetRegularReferences(dataConnection, _
                                            If(dummy, -1, _
                                            If(_bStandardCalibration, testPointCode, -1)), _
                                            False))

            ' Add Switch Reference calibration fields

            recordArray.AddRange(GetSwitchReferences(dataConnection, _
                                          If(dummy, -1, _
                                          If(_bSwitch, testPointCode, -1)), _
                                          True))

            ' Switch references mirror the regular ones, with a True call followed by a False
            ' call, gated by _bSwitch.
            recordArray.AddRange(GetSwitchReferences(dataConnection, _
                                          If(dummy, -1, _
                                          If(_bSwitch, testPointCode, -1)), _
                                          False))

            ' Add Scale calibration fields
            cmdGetScalePointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            cmdGetScalePointsByCode.Parameters("CODE").Value = If(dummy, -1, _
                          If(_bScale, testPointCode, -1))
            ' Scale points and the scale weights read next both use testPointCode under the
            ' _bScale gate.
            recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Weighing_Instruments", cmdGetScalePointsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray))
            recordArray.AddRange(GetScaleWeights(dataConnection, _
                              If(dummy, -1, _
                              If(_bScale, testPointCode, -1))))

            ' Add CheckList calibration fields
            cmdGetCheckListItemsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            ' Checklist items have their own flag, _bCheckList, which no other section uses.
            cmdGetCheckListItemsByCode.Parameters("CODE").Value = If(dummy, -1, If(_bCheckList, testPointCode, -1))

            ' The nominal section that follows uses nominalTestPointCode and only the dummy gate,
            ' with no module flag, and also passes dummy on to GetNominalPointsForReports.
            recordArray.AddRange(ReadFieldsFromDataset("Calibration.Calibration_Points_in_Colums.Check_Lists", cmdGetCheckListItemsByCode.ExecuteReader(CommandBehavior.SingleResult), dummy, excludeArray, True, dataConnection))

            ' Add Nominal Test Point calibration fields
            recordArray.AddRange(GetNominalPointsForReports(dataConnection, If(dummy, -1, nominalTestPointCode), dummy))
        End If

        ' The returned list is the same instance that was passed in, so the caller's list already
        ' holds the appended fields.
        Return recordArray

    End Function

#End Region

End Class
