' Writes uncertainty figures from a calibration repeat result onto the result-point rows already
' stored for that repeat, with separate handling for switch, scale and regular results.
' UpdateResultPoints first reads the stored point codes for the repeat. It pairs them by position
' with the in-memory result points and runs one parameterised update per point. For switch and
' regular results it then runs one more update per module uncertainty. The command objects are
' class members, so their connection and parameter values are shared across calls on the same
' instance. GetMeasModule separately finds a measuring module on a calibrator, retrying with a
' model derived from the calibration ID when the first lookup misses.
Imports System.Data.Odbc
Imports System.Data.OleDb

Imports AldeNex.TimestampHelper
Imports AldeNex.SqlCommandHelper
Imports AldeNex.Helpers
Imports ValtaRa.DataElement.ConstNameOrDescrPrefix

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

#Region " Declarations"

#End Region

#Region " Helper functions"

    ''' <summary> Gets a measmodule object from a Calibrator.
    ''' No pointmodules! </summary>
    Private Function GetMeasModule(ByVal calibrator As ValtaRa.Calibrator, _
                                   ByVal modID As ValtaRa.ModuleID, _
                                   ByVal connection As IDbConnection, _
                                   ByVal transaction As IDbTransaction) As ValtaRa.MeasModule
        ' Returns the module found by the direct ID lookup, or else the one found with the model
        ' from the calibration ID, or Nothing when neither lookup succeeds.
        Try
            ' A missing calibrator or module ID gives Nothing instead of an exception.
            If calibrator Is Nothing OrElse modID Is Nothing Then Return Nothing
            ' The adapted manufacturer is written back into the caller's calibrator and modID, so
            ' both objects are changed as a side effect and the lookup below sees them in the same
            ' adapted form.
            calibrator.Manufacturer = _dbIOCalibrator.AdaptManufacturer(calibrator.Manufacturer, connection, transaction)
            modID.Manufacturer = _dbIOCalibrator.AdaptManufacturer(modID.Manufacturer, connection, transaction)
            ' CType of Nothing yields Nothing, so a miss falls through to the second lookup; a
            ' found module that is not a MeasModule makes the cast throw, and the Catch turns that
            ' into Nothing.
            Dim searchedModule As ValtaRa.MeasModule = _
                CType(calibrator.IOModules.GetModuleByModuleID(modID), ValtaRa.MeasModule)
            ' After the cast any non-Nothing result is already a MeasModule, so any hit from the
            ' first lookup is returned here.
            If TypeOf searchedModule Is ValtaRa.MeasModule Then Return searchedModule

            ' Second attempt keeps the serial number and replaces the model with the one
            ' GetCalModuleModelFromCalID gives for modID. That query runs on the same connection
            ' and transaction.
            Dim calID As ValtaRa.ModuleID = _
                New ValtaRa.ModuleID(Me._dbIOCalibrator.GetCalModuleModelFromCalID(modID, connection, transaction), modID.SerialNumber)
            ' Still Nothing if this lookup also misses.
            Return CType(calibrator.IOModules.GetModuleByModuleID(calID), ValtaRa.MeasModule)

        Catch ex As Exception When Not TypeOf ex Is System.Data.Common.DbException
            ' Any non-database failure, including a failed cast, gives Nothing. The filter lets
            ' DbException through to the caller, so connection or transaction errors are not
            ' swallowed.
            Return Nothing
        End Try
    End Function

#End Region

#Region " Result points"

    ''' <summary>
    ''' Switch is tested before scale, so a result flagged as both takes the switch path; anything
    ''' else takes the regular path. The connection must be an OleDbConnection, because CType throws
    ''' InvalidCastException for any other IDbConnection type. An empty ResultPoints list runs only
    ''' the code query and no updates.
    ''' </summary>
    Public Sub UpdateResultPoints(ByVal calnResult As ValtaRa.CalnRepeatResult, _
                                  ByVal connection As IDbConnection)
        If calnResult.IsSwitch Then
            ' Codes are added in reader order, and position i in arrCodes is used as the code of
            ' ResultPoints(i). The query's row order therefore has to match the order of the
            ' in-memory points.
            Dim arrCodes As New ArrayList()
            cmdGetSwitchPointCodes.Connection = CType(connection, OleDbConnection)
            cmdGetSwitchPointCodes.Parameters("REPEATCODE").Value = calnResult.RepeatCode
            Dim dataReader As IDataReader = cmdGetSwitchPointCodes.ExecuteReader(CommandBehavior.SingleResult)
            While dataReader.Read()
                arrCodes.Add(dataReader("CODE"))
            End While
            ' The reader is closed before the update loop, which reuses the same connection for
            ' ExecuteNonQuery.
            dataReader.Close()

            ' ===== First do switch point
            ClearParameters(cmdUpdateSwitchPoint.Parameters)
            cmdUpdateSwitchPoint.Connection = CType(connection, OleDbConnection)
            ' Every element must be a ResultPointSwitch, or the loop variable's cast throws.
            For Each switchResultPoint As ValtaRa.ResultPointSwitch In calnResult.ResultPoints
                ' Example: if codes 501, 502 and 503 were read, the point at IndexOf 1 is written
                ' to code 502. More points than codes makes the ArrayList indexer throw
                ' ArgumentOutOfRangeException.
                cmdUpdateSwitchPoint.Parameters("CODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(switchResultPoint))

                ' Set and reset uncertainties store NULL for an illegal value and also for an
                ' exact zero, so a 0 is never written to these two parameters.
                If switchResultPoint.SetPoint.Uncertainty.IsIllegalValue Or _
                   switchResultPoint.SetPoint.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateSwitchPoint.Parameters("SETUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateSwitchPoint.Parameters("SETUNCERT").Value = switchResultPoint.SetPoint.Uncertainty.RawReading
                End If
                If switchResultPoint.ResetPoint.Uncertainty.IsIllegalValue Or _
                   switchResultPoint.ResetPoint.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateSwitchPoint.Parameters("RESETUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateSwitchPoint.Parameters("RESETUNCERT").Value = switchResultPoint.ResetPoint.Uncertainty.RawReading
                End If

                ' Expanded uncertainties follow a narrower rule: only an illegal value becomes
                ' NULL, and a zero is written as 0.
                If switchResultPoint.SetExpandedUncertainty.IsIllegalValue Then
                    cmdUpdateSwitchPoint.Parameters("SETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                Else
                    cmdUpdateSwitchPoint.Parameters("SETEXPANDEDUNCERTAINTY").Value = switchResultPoint.SetExpandedUncertainty.RawReading
                End If
                If switchResultPoint.ResetExpandedUncertainty.IsIllegalValue Then
                    cmdUpdateSwitchPoint.Parameters("RESETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                Else
                    cmdUpdateSwitchPoint.Parameters("RESETEXPANDEDUNCERTAINTY").Value = switchResultPoint.ResetExpandedUncertainty.RawReading
                End If

                ' Each pass assigns every parameter this command uses, so no value is carried over
                ' from the previous point.
                cmdUpdateSwitchPoint.ExecuteNonQuery()
            Next

            ' ===== Then do switch point module uncertainty
            ClearParameters(cmdUpdateSwitchModuleUncertainty.Parameters)
            cmdUpdateSwitchModuleUncertainty.Connection = CType(connection, OleDbConnection)
            ' Second pass over the same points, reusing arrCodes as the parent point code for each
            ' module row.
            For Each switchResultPoint As ValtaRa.ResultPointSwitch In calnResult.ResultPoints
                ' idx pairs each module uncertainty with the module ID at the same position in
                ' ModuleID.
                Dim idx As Int32 = 0
                ' Setpoint
                For Each modUnc As ValtaRa.Value In switchResultPoint.SetPoint.ModuleUncertainty
                    ' Uncertainties beyond the number of module IDs are skipped. Example: three
                    ' set-point uncertainties with two IDs write rows for idx 0 and 1 only.
                    If switchResultPoint.SetPoint.ModuleID.Count > idx Then
                        cmdUpdateSwitchModuleUncertainty.Parameters("SWITCHRESULTPOINTCODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(switchResultPoint))
                        ' 1 marks a set-point row; the reset loop below writes the same command
                        ' with 0.
                        cmdUpdateSwitchModuleUncertainty.Parameters("ISSETPOINT").Value = 1
                        cmdUpdateSwitchModuleUncertainty.Parameters("MODEL").Value = switchResultPoint.SetPoint.ModuleID(idx).ModelID
                        cmdUpdateSwitchModuleUncertainty.Parameters("SERNO").Value = switchResultPoint.SetPoint.ModuleID(idx).SerialNumber

                        ' Same rule as the point uncertainties: an illegal value or zero is stored
                        ' as NULL.
                        If modUnc.IsIllegalValue Or modUnc.RawReading = 0 Then
                            cmdUpdateSwitchModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            cmdUpdateSwitchModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = modUnc.RawReading
                        End If
                        ' One update per module uncertainty that has a matching module ID.
                        cmdUpdateSwitchModuleUncertainty.ExecuteNonQuery()
                    End If
                    idx += 1
                Next

                ' Resetpoint
                idx = 0
                ' idx restarts at 0 so that reset uncertainties are paired with the reset point's
                ' own module ID list.
                For Each modUnc As ValtaRa.Value In switchResultPoint.ResetPoint.ModuleUncertainty
                    If switchResultPoint.ResetPoint.ModuleID.Count > idx Then
                        cmdUpdateSwitchModuleUncertainty.Parameters("SWITCHRESULTPOINTCODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(switchResultPoint))
                        cmdUpdateSwitchModuleUncertainty.Parameters("ISSETPOINT").Value = 0
                        cmdUpdateSwitchModuleUncertainty.Parameters("MODEL").Value = switchResultPoint.ResetPoint.ModuleID(idx).ModelID
                        cmdUpdateSwitchModuleUncertainty.Parameters("SERNO").Value = switchResultPoint.ResetPoint.ModuleID(idx).SerialNumber

                        If modUnc.IsIllegalValue Or modUnc.RawReading = 0 Then
                            cmdUpdateSwitchModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            cmdUpdateSwitchModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = modUnc.RawReading
                        End If
                        cmdUpdateSwitchModuleUncertainty.ExecuteNonQuery()
                    End If
                    idx += 1
                Next
            Next

        ElseIf calnResult.IsScale Then
            ' Same positional code pairing as the switch branch, using the scale point codes for
            ' this repeat.
            Dim arrCodes As New ArrayList()
            cmdGetScalePointCodes.Connection = CType(connection, OleDbConnection)
            cmdGetScalePointCodes.Parameters("REPEATCODE").Value = calnResult.RepeatCode
            Dim dataReader As IDataReader = cmdGetScalePointCodes.ExecuteReader(CommandBehavior.SingleResult)
            While dataReader.Read()
                arrCodes.Add(dataReader("CODE"))
            End While
            dataReader.Close()

            ' ===== Scale point
            ClearParameters(cmdGetScalePointCodes.Parameters)
            ' Scale points have no separate module rows. The input's ModuleUncertainty is a single
            ' value, written as IWEIGHTUNCERTAINTY on the point row itself.
            cmdUpdateScalePoint.Connection = CType(connection, OleDbConnection)
            ' Every element must be a ResultPointScale, or the cast in the loop throws.
            For Each scaleResultPoint As ValtaRa.ResultPointScale In calnResult.ResultPoints
                cmdUpdateScalePoint.Parameters("CODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(scaleResultPoint))

                ' An illegal or zero weight uncertainty is stored as NULL, like the input and
                ' output uncertainties below.
                If scaleResultPoint.InputVar.ModuleUncertainty.IsIllegalValue Or _
                   scaleResultPoint.InputVar.ModuleUncertainty.RawReading = 0 _
                Then
                    cmdUpdateScalePoint.Parameters("IWEIGHTUNCERTAINTY").Value = DBNull.Value
                Else
                    cmdUpdateScalePoint.Parameters("IWEIGHTUNCERTAINTY").Value = scaleResultPoint.InputVar.ModuleUncertainty.RawReading
                End If

                If scaleResultPoint.InputVar.Uncertainty.IsIllegalValue Or _
                   scaleResultPoint.InputVar.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateScalePoint.Parameters("IUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateScalePoint.Parameters("IUNCERT").Value = scaleResultPoint.InputVar.Uncertainty.RawReading
                End If
                If scaleResultPoint.OutputVar.Uncertainty.IsIllegalValue Or _
                   scaleResultPoint.OutputVar.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateScalePoint.Parameters("OUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateScalePoint.Parameters("OUNCERT").Value = scaleResultPoint.OutputVar.Uncertainty.RawReading
                End If

                ' Only an illegal expanded uncertainty becomes NULL, so a zero is written as 0.
                If scaleResultPoint.ExpandedUncertainty.IsIllegalValue Then
                    cmdUpdateScalePoint.Parameters("EXPANDEDUNCERTAINTY").Value = DBNull.Value
                Else
                    cmdUpdateScalePoint.Parameters("EXPANDEDUNCERTAINTY").Value = scaleResultPoint.ExpandedUncertainty.RawReading
                End If

                ' One update per scale point, keyed by the paired code.
                cmdUpdateScalePoint.ExecuteNonQuery()
            Next

        Else    ' OTHER
            ' Any result that is neither switch nor scale falls through to this branch, which uses
            ' the regular point codes for the repeat.
            Dim arrCodes As New ArrayList()
            cmdGetRegularPointCodes.Connection = CType(connection, OleDbConnection)
            cmdGetRegularPointCodes.Parameters("REPEATCODE").Value = calnResult.RepeatCode
            Dim dataReader As IDataReader = cmdGetRegularPointCodes.ExecuteReader(CommandBehavior.SingleResult)
            While dataReader.Read()
                arrCodes.Add(dataReader("CODE"))
            End While
            dataReader.Close()

            ' ===== First do regular point
            ClearParameters(cmdUpdateResultPoint.Parameters)
            cmdUpdateResultPoint.Connection = CType(connection, OleDbConnection)
            ' Every element must be a ResultPointXmtr, so switch or scale points reaching this
            ' branch make the cast throw.
            For Each resultPoint As ValtaRa.ResultPointXmtr In calnResult.ResultPoints
                cmdUpdateResultPoint.Parameters("CODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(resultPoint))

                ' Input and output uncertainties store NULL when the value is illegal or exactly
                ' zero.
                If resultPoint.InputVar.Uncertainty.IsIllegalValue Or _
                   resultPoint.InputVar.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateResultPoint.Parameters("IUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateResultPoint.Parameters("IUNCERT").Value = resultPoint.InputVar.Uncertainty.RawReading
                End If
                If resultPoint.OutputVar.Uncertainty.IsIllegalValue Or _
                   resultPoint.OutputVar.Uncertainty.RawReading = 0 _
                Then
                    cmdUpdateResultPoint.Parameters("OUNCERT").Value = DBNull.Value
                Else
                    cmdUpdateResultPoint.Parameters("OUNCERT").Value = resultPoint.OutputVar.Uncertainty.RawReading
                End If

                ' Here too only an illegal value is nulled, and a zero expanded uncertainty is
                ' kept as 0.
                If resultPoint.ExpandedUncertainty.IsIllegalValue Then
                    cmdUpdateResultPoint.Parameters("EXPANDEDUNCERTAINTY").Value = DBNull.Value
                Else
                    cmdUpdateResultPoint.Parameters("EXPANDEDUNCERTAINTY").Value = resultPoint.ExpandedUncertainty.RawReading
                End If

                cmdUpdateResultPoint.ExecuteNonQuery()
            Next

            ' ===== Then do regular point module uncertainty
            ClearParameters(cmdUpdatePointModuleUncertainty.Parameters)
            cmdUpdatePointModuleUncertainty.Connection = CType(connection, OleDbConnection)
            ' Input and output module uncertainties share one command, told apart by ISINPUTPOINT
            ' 1 for input and 0 for output.
            For Each resultPoint As ValtaRa.ResultPointXmtr In calnResult.ResultPoints
                Dim idx As Integer = 0
                ' Input
                For Each modUnc As ValtaRa.Value In resultPoint.InputVar.ModuleUncertainty
                    ' Values are paired with InputVar.ModuleID by position; surplus values without
                    ' an ID are skipped, as in the switch branch.
                    If resultPoint.InputVar.ModuleID.Count > idx Then
                        cmdUpdatePointModuleUncertainty.Parameters("REGULARRESULTPOINTCODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(resultPoint))
                        cmdUpdatePointModuleUncertainty.Parameters("ISINPUTPOINT").Value = 1
                        cmdUpdatePointModuleUncertainty.Parameters("MODEL").Value = resultPoint.InputVar.ModuleID(idx).ModelID
                        cmdUpdatePointModuleUncertainty.Parameters("SERNO").Value = resultPoint.InputVar.ModuleID(idx).SerialNumber

                        If modUnc.IsIllegalValue Or modUnc.RawReading = 0 Then
                            cmdUpdatePointModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            cmdUpdatePointModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = modUnc.RawReading
                        End If
                        cmdUpdatePointModuleUncertainty.ExecuteNonQuery()
                    End If
                    idx += 1
                Next

                ' Output
                idx = 0
                ' idx was reset so that output uncertainties are paired with the output variable's
                ' own module ID list.
                For Each modUnc As ValtaRa.Value In resultPoint.OutputVar.ModuleUncertainty
                    If resultPoint.OutputVar.ModuleID.Count > idx Then
                        cmdUpdatePointModuleUncertainty.Parameters("REGULARRESULTPOINTCODE").Value = arrCodes(calnResult.ResultPoints.IndexOf(resultPoint))
                        cmdUpdatePointModuleUncertainty.Parameters("ISINPUTPOINT").Value = 0
                        cmdUpdatePointModuleUncertainty.Parameters("MODEL").Value = resultPoint.OutputVar.ModuleID(idx).ModelID
                        cmdUpdatePointModuleUncertainty.Parameters("SERNO").Value = resultPoint.OutputVar.ModuleID(idx).SerialNumber

                        ' An illegal or zero module uncertainty is stored as NULL.
                        If modUnc.IsIllegalValue Or modUnc.RawReading = 0 Then
                            cmdUpdatePointModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            cmdUpdatePointModuleUncertainty.Parameters("MODULEUNCERTAINTY").Value = modUnc.RawReading
                        End If
                        ' One update per output module uncertainty that has a matching module ID.
                        cmdUpdatePointModuleUncertainty.ExecuteNonQuery()
                    End If
                    idx += 1
                Next
            Next
        End If
    End Sub

#End Region
#Region " Members for calnResult"

#Region " SQL"

#Region " Common"

#End Region

#Region " Regular point specific"

#End Region

#Region " Scale point specific"

#End Region

#Region " Switch point specific"

#End Region

#End Region

#End Region

End Class
