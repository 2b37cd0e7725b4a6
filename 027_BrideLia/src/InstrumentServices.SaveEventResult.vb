' Saves a calibration result against an instrument already in the database, or adds the instrument
' first and then saves the result. It fills the shared calibratorList field and can check that
' every calibrator and module reference exists. It then branches on JointExist. The
' existing-instrument path checks access, compares stored and incoming instrument data and may
' update it; the add path checks licence limits and permissions and commits the instrument before
' saving the result in a second transaction. Signatures are verified before writes and stored
' after them, inside the same transaction. Failures roll back and surface as exceptions whose
' InnerException message is a tag such as REFERENCE, NOACCESS or CANCEL.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports ElreTix
Imports FensaVik
Imports PrivoTia
Imports WelmeRex
Imports WelmeRexExt
Imports ICallback = DordaLixInterface.ICallback
Imports System.Data

Partial Public Class InstrumentServices
    Inherits MarshalByRefObject
    Implements ICallback, IInstrumentServices, IDisposable

#Region "Save/Load Instrument Data"

    ''' <summary> Saves instrument/calibration result data. Throws exceptions! </summary>
    ''' <param name="eventResult">A container of calibration results</param>
    ''' <param name="missingReferenceIsOK">If true the calibrator and module references are not checked.</param>
    ''' <returns> saved Event </returns>
    Public Function SaveEventResult(ByVal eventResult As EventResult, _
    ByVal addInstr As Boolean, _
    ByVal manEntry As Boolean, _
    ByVal bIncludePlantPath As Boolean, _
    ByVal MC5Family As Boolean, _
    ByVal saveSource As Constants.SaveSources, _
    ByVal updateInstrument As Integer, _
    ByVal missingReferenceIsOK As Boolean) As EventInfo _
    Implements IInstrumentServices.SaveEventResult
        ' Everything up to the refresh at the end runs inside this Try. The three outer handlers
        ' roll back any pending transaction, so a transaction left open by a failure anywhere
        ' below is ended there. Each handler rethrows, so the tree refresh and ClearCalibratorList
        ' after End Try run only after a successful save.
        Try
            ' genCert and calBoxReq are read once here and reach dbioResult.SaveEventResult
            ' unchanged in both branches. sPlantSeparator is also passed to every
            ' GetInstrumentData reload of the procedure.
            Dim genCert As Boolean = _session.AppSettings.CertGeneration.GenCert
            Dim calBoxReq As Boolean = _session.AppSettings.Calibration.CalibratorReferenceRequired
            Dim sPlantSeparator As Char = _session.AppSettings.GeneralSettings.PlantSeparator
            ' This localized text is the message of the CANCEL exceptions raised in this method
            ' when a signature is not stored or the update choice is cancel. The exception built
            ' from a BxSignatureException in the outer handler uses that exception's own message
            ' instead.
            Dim sCancelElecSign As String = _session.UIText.GetMessageText("cancelElecSig", "Receiving of results canceled by user!")
            ' Each signature is produced by VerifySignature before the related rows are written
            ' and handed to SaveSignature after them. CalResultSignature belongs to the result on
            ' the existing-instrument path; PosSignature and DevSignature belong to position and
            ' device changes or additions.
            Dim CalResultSignature As Signature = Nothing
            Dim PosSignature As Signature = Nothing
            Dim DevSignature As Signature = Nothing

            ' Joint info is read once from the device ID, position ID and channel number. Its
            ' PosFuncCode, DevFuncCode, PosCode and DevCode choose which rows are updated and
            ' which objects the signatures attach to. Both DirectCasts require InstruFunction to
            ' be a ValtaRa.Instrument; otherwise the cast throws and the outer handler reports it
            ' as a BxErrorMessageException. On the add path this value predates the insert and is
            ' read again only when electronic signatures are enabled.
            Dim jiPosDev As ValtaRa.JointInfo = dbioInstrument.GetJointInfo(DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID, _
                                                         DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID, _
                                                         eventResult.InstruFunction.ChannelNumber, _
                                                         _session.DbConnection, _
                                                         _session.DbTransaction)

            ' Calibrator specs for the save come from one of three sources. For saveAll,
            ' saveAllFromFile and the value 128, a fresh list holds only the calibrators the
            ' result uses. For saveNewSubsequentResult and 132, the existing field is reused and
            ' appended to. Any other source takes the full calibrator list from the database,
            ' unless _caliblist is already set.
            If saveSource = ValtaRa.Constants.SaveSources.saveAll Or saveSource = ValtaRa.Constants.SaveSources.saveAllFromFile Or saveSource = 128 Then
                ' Checklist functions skip the rebuild, so calibratorList keeps whatever it held
                ' before this call.
                If eventResult.InstruFunction.IsCheckList = False Then
                    calibratorList = New CalibratorList
                    ' Used calibrators are looked up only when the first repeat has at least one
                    ' result point. A result with no points in its first repeat is saved with the
                    ' empty list created just above.
                    If eventResult.Repeats.Count >= 1 AndAlso eventResult.Repeats(0).ResultPoints.Count >= 1 Then
                        If (calibratorList Is Nothing) Then
                            calibratorList = New CalibratorList
                        End If

                        ' getUsedCalibratorListIDs collects the calibrator IDs referenced by the
                        ' result. GetCalibratorsSpecs turns each one into a calibrator record; it
                        ' is called with the connection only, without the session transaction.
                        Dim alUsedCal As List(Of CalibratorID) = getUsedCalibratorListIDs(eventResult)
                        Dim i As Integer = 0
                        ' The list gets one Add per collected ID, in the order
                        ' getUsedCalibratorListIDs returned them.
                        For i = 0 To alUsedCal.Count - 1
                            calibratorList.Add(dbIOCalibrator.GetCalibratorsSpecs(alUsedCal(i), _session.DbConnection, False, False))
                        Next
                    End If
                End If

            ElseIf saveSource = ValtaRa.Constants.SaveSources.saveNewSubsequentResult Or saveSource = 132 Then
                'Used calibrators from ELVILIX database.
                If eventResult.Repeats.Count >= 1 Then
                    ' Here the field is created only when it is Nothing. Because subsequent-result
                    ' saves skip ClearCalibratorList at the end, calibrators appended by earlier
                    ' calls of this kind are still in the list when this loop adds more.
                    If (calibratorList Is Nothing) Then
                        calibratorList = New CalibratorList
                    End If

                    ' Unlike the saveAll case, the lookup needs only one repeat and does not
                    ' require result points. An empty ID list adds nothing and leaves the list as
                    ' it was.
                    Dim alUsedCal As List(Of CalibratorID) = getUsedCalibratorListIDs(eventResult)
                    Dim i As Integer = 0
                    For i = 0 To alUsedCal.Count - 1
                        calibratorList.Add(dbIOCalibrator.GetCalibratorsSpecs(alUsedCal(i), _session.DbConnection, False, False))
                    Next
                End If

            Else
                ' Update functions
                If _caliblist Is Nothing Then
                    ' Update sources load the calibrator list with the current user passed in,
                    ' sorted by model. The later reference check and the save both look
                    ' calibrators up in this list by CalibratorID.
                    calibratorList = dbIOCalibrator.GetCalibratorsList(True, _session.User, _session.DbConnection, False, False, True, False, "", ValtaRa.Constants.CalibratorSortOrder.MODEL)
                Else
                    ' A list already held in _caliblist is used as is, and no database read takes
                    ' place.
                    calibratorList = _caliblist
                End If
            End If

            'Check that device/module reference is found in database.
            If saveSource = ValtaRa.Constants.SaveSources.saveNewSubsequentResult Or saveSource = 132 Then
                ' The reference check runs only for subsequent-result saves
                ' (saveNewSubsequentResult or 132), and only when the caller has not accepted
                ' missing references. It walks every repeat and result point, and the function
                ' kind chooses the point type: switch, scale, or transmitter for everything else.
                ' Each CalibratorID must resolve in calibratorList. Each ModuleID must belong to a
                ' calibrator of the same point or variable. Otherwise a REFERENCE exception is
                ' raised, whose text asks whether to save anyway.
                If Not missingReferenceIsOK Then
                    Try
                        ' A switch point is checked twice, once for its set point and once for its
                        ' reset point. Scale points are checked on their input variable.
                        ' Transmitter points are checked on both input and output variables.
                        For Each repeatResults As CalnRepeatResult In eventResult.Repeats
                            'check switches
                            If eventResult.InstruFunction.IsSwitch Then
                                For Each result As ResultPointSwitch In repeatResults.ResultPoints
                                    Dim calID As CalibratorID = Nothing
                                    ' calibratorListSP holds only the calibrators named by this
                                    ' set point, so the module search below cannot be satisfied by
                                    ' a calibrator from another point.
                                    Dim calibratorListSP As New List(Of ValtaRa.Calibrator)

                                    ' Before each lookup in calibratorList, the calibrator ID's
                                    ' Manufacturer is replaced by the value AdaptManufacturer
                                    ' returns on the current connection and transaction. The
                                    ' lookup results are collected for the module search.
                                    If result.SetPoint.CalibratorID IsNot Nothing AndAlso result.SetPoint.CalibratorID.Count > 0 Then
                                        For Each calID In result.SetPoint.CalibratorID
                                            calID.Manufacturer = dbIOCalibrator.AdaptManufacturer(calID.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            calibratorListSP.Add(calibratorList.GetCalibratorByCalibratorID(calID))
                                        Next
                                    End If
                                    If calibratorListSP.Count = 0 AndAlso result.SetPoint.CalibratorID IsNot Nothing AndAlso result.SetPoint.CalibratorID.Count > 0 Then
                                        Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                        If _session.IsTransactionPending Then
                                            ' Rolling back before throwing ends any pending
                                            ' transaction here. The surrounding Catch replaces
                                            ' this exception with its own REFERENCE exception
                                            ' anyway.
                                            _session.RollbackTransaction()
                                        End If
                                        Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                    End If

                                    Dim modID As ModuleID = Nothing
                                    If result.SetPoint.ModuleID IsNot Nothing AndAlso result.SetPoint.ModuleID.Count > 0 Then
                                        ' Module IDs get the same AdaptManufacturer step before
                                        ' they are searched on the set point's calibrators.
                                        For Each modID In result.SetPoint.ModuleID
                                            modID.Manufacturer = dbIOCalibrator.AdaptManufacturer(modID.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            Dim modCal As ValtaRa.MeasModule = Nothing
                                            ' A module passes when any calibrator of the same set
                                            ' point owns it. Example: the set point names
                                            ' calibrators A and B, and module M is held only by B.
                                            ' The search finds nothing on A, finds M on B and
                                            ' leaves the loop. modCal is then not Nothing, so no
                                            ' exception is raised.
                                            For Each cal As ValtaRa.Calibrator In calibratorListSP
                                                modCal = cal.IOModules.GetModuleByModuleID(modID)
                                                If modCal IsNot Nothing Then
                                                    Exit For
                                                End If
                                            Next
                                            If modCal Is Nothing AndAlso result.SetPoint.ModuleID IsNot Nothing AndAlso result.SetPoint.ModuleID.Count > 0 Then
                                                Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                If _session.IsTransactionPending Then
                                                    _session.RollbackTransaction()
                                                End If
                                                Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                            End If
                                        Next
                                    End If
                                    ' The reset point is validated the same way with its own
                                    ' calibrator list. A module on the reset point must therefore
                                    ' belong to a reset-point calibrator, not to one used by the
                                    ' set point.
                                    Dim calIDReset As CalibratorID = Nothing
                                    Dim calibratorListRP As New List(Of ValtaRa.Calibrator)
                                    If result.ResetPoint.CalibratorID IsNot Nothing AndAlso result.ResetPoint.CalibratorID.Count > 0 Then
                                        For Each calIDReset In result.ResetPoint.CalibratorID
                                            calIDReset.Manufacturer = dbIOCalibrator.AdaptManufacturer(calIDReset.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            calibratorListRP.Add(calibratorList.GetCalibratorByCalibratorID(calIDReset))
                                        Next
                                    End If
                                    If calibratorListRP.Count = 0 AndAlso result.ResetPoint.CalibratorID IsNot Nothing AndAlso result.ResetPoint.CalibratorID.Count > 0 Then
                                        Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                        If _session.IsTransactionPending Then
                                            _session.RollbackTransaction()
                                        End If
                                        Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                    End If

                                    Dim modIDReset As ModuleID = Nothing
                                    If result.ResetPoint.ModuleID IsNot Nothing AndAlso result.ResetPoint.ModuleID.Count > 0 Then
                                        For Each modIDReset In result.ResetPoint.ModuleID
                                            modIDReset.Manufacturer = dbIOCalibrator.AdaptManufacturer(modIDReset.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            Dim modCal As ValtaRa.MeasModule = Nothing
                                            For Each cal As ValtaRa.Calibrator In calibratorListRP
                                                modCal = cal.IOModules.GetModuleByModuleID(modIDReset)
                                                If modCal IsNot Nothing Then
                                                    Exit For
                                                End If
                                            Next
                                            If modCal Is Nothing AndAlso result.ResetPoint.ModuleID IsNot Nothing AndAlso result.ResetPoint.ModuleID.Count > 0 Then
                                                Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                If _session.IsTransactionPending Then
                                                    _session.RollbackTransaction()
                                                End If
                                                Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                            End If
                                        Next
                                    End If
                                Next

                                'Check scale
                            ElseIf eventResult.InstruFunction.IsScale Then
                                ' For scale points, calibrators are resolved one at a time and a
                                ' missing one raises REFERENCE at once. A null CalibratorID
                                ' collection skips the point entirely, modules included, because
                                ' the module check sits inside the calibrator loop.
                                For Each result As ResultPointScale In repeatResults.ResultPoints
                                    Dim calibrator As ValtaRa.Calibrator = Nothing
                                    If result.InputVar.CalibratorID IsNot Nothing Then
                                        For Each calID As CalibratorID In result.InputVar.CalibratorID
                                            calID.Manufacturer = dbIOCalibrator.AdaptManufacturer(calID.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            calibrator = calibratorList.GetCalibratorByCalibratorID(calID)
                                            If calibrator Is Nothing Then
                                                Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                If _session.IsTransactionPending Then
                                                    _session.RollbackTransaction()
                                                End If
                                                Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                            Else
                                                Dim modCal As ValtaRa.MeasModule = Nothing
                                                ' The module check runs once per input calibrator,
                                                ' so with two input calibrators each module ID is
                                                ' adapted and searched twice. A module passes when
                                                ' any input calibrator of the point owns it.
                                                If result.InputVar.ModuleID IsNot Nothing Then
                                                    For Each modID As ModuleID In result.InputVar.ModuleID
                                                        modID.Manufacturer = dbIOCalibrator.AdaptManufacturer(modID.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                                        Dim calibratorMod As ValtaRa.Calibrator = Nothing
                                                        ' The inner loop stops at the first input calibrator
                                                        ' whose IOModules contain the module. Continue For
                                                        ' moves on to the next calibrator when the module is
                                                        ' absent. modCal is left Nothing only if no
                                                        ' calibrator owns the module.
                                                        For Each calID2 As CalibratorID In result.InputVar.CalibratorID
                                                            calibratorMod = calibratorList.GetCalibratorByCalibratorID(calID2)
                                                            modCal = calibratorMod.IOModules.GetModuleByModuleID(modID)
                                                            If modCal Is Nothing Then
                                                                Continue For
                                                            Else
                                                                Exit For
                                                            End If
                                                        Next
                                                        If modCal Is Nothing Then
                                                            Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                            If _session.IsTransactionPending Then
                                                                _session.RollbackTransaction()
                                                            End If
                                                            Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                Next

                                'Check transmitter
                            Else
                                ' Transmitter points treat InputVar like a set point and OutputVar
                                ' like a reset point, each with its own calibrator list. Output
                                ' modules are matched only against output calibrators.
                                For Each result As ResultPointXmtr In repeatResults.ResultPoints
                                    'input/setpoint
                                    Dim calIDin As CalibratorID = Nothing
                                    ' calibratorListmaster gathers the input-side calibrators, and
                                    ' the input modules below are searched only on these.
                                    Dim calibratorListmaster As New List(Of ValtaRa.Calibrator)
                                    If result.InputVar.CalibratorID IsNot Nothing AndAlso result.InputVar.CalibratorID.Count > 0 Then
                                        For Each calIDin In result.InputVar.CalibratorID
                                            calIDin.Manufacturer = dbIOCalibrator.AdaptManufacturer(calIDin.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            calibratorListmaster.Add(calibratorList.GetCalibratorByCalibratorID(calIDin))
                                        Next
                                    End If
                                    If calibratorListmaster.Count = 0 AndAlso result.InputVar.CalibratorID IsNot Nothing AndAlso result.InputVar.CalibratorID.Count > 0 Then
                                        Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                        If _session.IsTransactionPending Then
                                            _session.RollbackTransaction()
                                        End If
                                        Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                    End If
                                    Dim modIDin As ModuleID = Nothing
                                    If result.InputVar.ModuleID IsNot Nothing AndAlso result.InputVar.ModuleID.Count > 0 Then
                                        For Each modIDin In result.InputVar.ModuleID
                                            modIDin.Manufacturer = dbIOCalibrator.AdaptManufacturer(modIDin.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            Dim modCal As ValtaRa.MeasModule = Nothing
                                            For Each cal As ValtaRa.Calibrator In calibratorListmaster
                                                modCal = cal.IOModules.GetModuleByModuleID(modIDin)
                                                If modCal IsNot Nothing Then
                                                    Exit For
                                                End If
                                            Next
                                            If modCal Is Nothing AndAlso result.InputVar.ModuleID IsNot Nothing AndAlso result.InputVar.ModuleID.Count > 0 Then
                                                Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                If _session.IsTransactionPending Then
                                                    _session.RollbackTransaction()
                                                End If
                                                Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                            End If
                                        Next
                                    End If
                                    ' output/reset point
                                    Dim calIDout As CalibratorID = Nothing
                                    ' calibratorListSlave gathers the output-side calibrators. It
                                    ' is independent of the input list, so a calibrator used on
                                    ' both sides appears in both lists.
                                    Dim calibratorListSlave As New List(Of ValtaRa.Calibrator)
                                    If result.OutputVar.CalibratorID IsNot Nothing AndAlso result.OutputVar.CalibratorID.Count > 0 Then
                                        For Each calIDout In result.OutputVar.CalibratorID
                                            calIDout.Manufacturer = dbIOCalibrator.AdaptManufacturer(calIDout.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            calibratorListSlave.Add(calibratorList.GetCalibratorByCalibratorID(calIDout))

                                        Next
                                    End If
                                    If calibratorListSlave.Count = 0 AndAlso result.OutputVar.CalibratorID IsNot Nothing AndAlso result.OutputVar.CalibratorID.Count > 0 Then
                                        Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                        If _session.IsTransactionPending Then
                                            _session.RollbackTransaction()
                                        End If
                                        Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                    End If
                                    Dim modIDout As ModuleID = Nothing
                                    If result.OutputVar.ModuleID IsNot Nothing AndAlso result.OutputVar.ModuleID.Count > 0 Then
                                        For Each modIDout In result.OutputVar.ModuleID
                                            modIDout.Manufacturer = dbIOCalibrator.AdaptManufacturer(modIDout.Manufacturer, _session.DbConnection, _session.DbTransaction)
                                            Dim modCal As ValtaRa.MeasModule = Nothing
                                            For Each cal As ValtaRa.Calibrator In calibratorListSlave
                                                modCal = cal.IOModules.GetModuleByModuleID(modIDout)
                                                If modCal IsNot Nothing Then
                                                    Exit For
                                                End If
                                            Next
                                            If modCal Is Nothing AndAlso result.OutputVar.ModuleID IsNot Nothing AndAlso result.OutputVar.ModuleID.Count > 0 Then
                                                Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                                                If _session.IsTransactionPending Then
                                                    _session.RollbackTransaction()
                                                End If
                                                Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    Catch
                        Dim sUnknownCalibrator As String = _session.UIText.GetMessageText("Missing_reference_in_DB", _
                                                                        "The given calibrator or some module reference is not found in the database and will not be stored with the results, are you sure that you want to save the results?")
                        If _session.IsTransactionPending Then
                            _session.RollbackTransaction()
                        End If
                        Throw New Exception(sUnknownCalibrator, New Exception("REFERENCE"))
                    End Try

                End If
            End If

            ' jointExist is 0 when the instrument is not in the database, which leads to the add
            ' branch. Any other value is the key later passed to PelbeRia to reload
            ' the procedure.
            Dim jointExist As Integer = dbioResult.JointExist(eventResult, _session.DbConnection)
            ' DevFuncNotActivePos stays False on the add path, where GetInstrumentData later
            ' receives it unchanged. Only the existing-instrument path asks IsPosDevNotActive for
            ' the real value.
            Dim DevFuncNotActivePos As Boolean = False
            ' Existing-instrument path. The optional access, diff and approval checks come first.
            ' The result is then saved in one transaction that holds the result, function and
            ' procedure locks around the save itself.
            If Not jointExist = 0 Then
                ' Manual entry skips the access check, the instrument comparison, the procedure
                ' reload and the later CheckInObject call. The approval check and the save itself
                ' still run.
                If Not manEntry Then
                    'User must have some accessibility to receive instrument functions
                    'Access the instrument/function
                    Dim bAccess As Boolean
                    ' Supervisors bypass the accessibility check. Other users need
                    ' CheckAccessibility to pass for the joint read at the start.
                    If _session.User.Supervisor = False Then
                        bAccess = dbIOPerson.CheckAccessibility(jiPosDev, DirectCast(_session.User, ListObj).DbCode, _session.DbConnection, _session.DbTransaction)
                        If bAccess = False Then
                            Dim sNoAccess As String = _session.UIText.GetMessageText("NoAccessibility", "You do not have Accessibility permissions for this instrument and therefore it can not be received!")
                            ' This is raised outside the inner Try below, so the outer handler
                            ' keeps the NOACCESS tag in the InnerException.
                            Throw New Exception(sNoAccess, New Exception("NOACCESS"))
                        End If
                    End If

                    ' auditTrailLogs is declared outside the Try so the BxNoErrorMessageException
                    ' handler can turn its rows into the difference text. The two flags record
                    ' whether the diff touched POSITION or DEVICE rows, which decides which
                    ' signatures are requested when updating.
                    Dim auditTrailLogs As ArrayList = Nothing
                    Dim isPopToChange As Boolean = False
                    Dim isDevToChange As Boolean = False
                    Try
                        ' check if function in pos deviation is '<Not active>'
                        DevFuncNotActivePos = dbioCalProcedure.IsPosDevNotActive(jointExist, _session.DbConnection)

                        ' Only MC5Family results are compared with stored instrument data. For
                        ' other results the procedure is simply reloaded further down.
                        ' storeCalProc is the stored instrument, loaded by the joint key through
                        ' PelbeRia without a transaction.
                        If MC5Family Then
                            Dim instrFunc As InstrumentFunction = New PelbeRia(jointExist)
                            Dim storeCalProc As CalnProcedure = dbioCalProcedureExt.GetInstrumentData(instrFunc, DevFuncNotActivePos, sPlantSeparator, _session.DbConnection, Nothing)

                            ' The stored procedure's function receives GetAppSettings() before
                            ' InstrumentDiffers compares it with the incoming procedure.
                            storeCalProc.InstruFunction.AppSettings = GetAppSettings()

                            If saveSource = ValtaRa.Constants.SaveSources.saveNewSubsequentResult Or saveSource = 132 Then
                                ' For subsequent-result saves,
                                ' InvalidateChangesInUserDefinedFieldsIfHidden runs before the
                                ' comparison. Whatever it alters in either procedure is therefore
                                ' already reflected in the diff rows.
                                InvalidateChangesInUserDefinedFieldsIfHidden(_session.GetHiddenFieldServices, storeCalProc, eventResult.CalnProcedure)
                            End If

                            'check if Instrument data has changed
                            auditTrailLogs = dbioCalProcedure.InstrumentDiffers(saveSource, storeCalProc, eventResult.CalnProcedure, _session.DbConnection, _session.DbTransaction)

                            ' Each difference is an AuditLogRow, and its Table name sets the
                            ' flags. Example: rows for POSITION and FUNC set only isPopToChange,
                            ' so only a position signature is requested during an update.
                            For i As Integer = 0 To auditTrailLogs.Count - 1
                                If DirectCast(auditTrailLogs(i), ValleRo.AuditTrail.AuditLogRow).Table = "POSITION" Then
                                    isPopToChange = True
                                End If
                                If DirectCast(auditTrailLogs(i), ValleRo.AuditTrail.AuditLogRow).Table = "DEVICE" Then
                                    isDevToChange = True
                                End If
                            Next
                            'Check procedure note length
                            If Not updateInstrument = 6 Then
                                ' The note-length check is skipped when updateInstrument is 6.
                                ' Checklist procedures test only CheckListDescription; other
                                ' procedures fail when any of the before, after or adjustment
                                ' notes is too long. PROCEDURE_NOTE_TOO_LARGE is the one tag the
                                ' inner generic Catch passes through unchanged.
                                If TypeOf (eventResult.CalnProcedure) Is ValtaRa.CalnProcedureCheckList Then
                                    If dbIOGeneral.IsProcedureNoteTooLong(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription) Then
                                        Dim sTooLong As String = _session.UIText.GetMessageText("Checklist_description_too_large", _
                                                                                            "The description field of checklist instrument is too large. Click OK to receive instrument and truncate the field, CANCEL to abort receive.")
                                        Throw New Exception(sTooLong, New Exception("PROCEDURE_NOTE_TOO_LARGE"))
                                    End If
                                Else
                                    If dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.BeforeCalnNote) Or _
                                        dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.AfterCalnNote) Or _
                                        dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.AdjustmentNote) Then

                                        Dim sTooLong As String = _session.UIText.GetMessageText("Procedure_note_too_large", _
                                                                                            "The before/after/adjust notes of the instrument are too large. Click OK to receive instrument and truncate the too long notes, CANCEL to abort receive.")
                                        Throw New Exception(sTooLong, New Exception("PROCEDURE_NOTE_TOO_LARGE"))
                                    End If
                                End If
                            End If

                            ' When differences exist, updateInstrument selects the outcome. 0
                            ' throws BxNoErrorMessageException, which the handler below turns into
                            ' the diff message. 6 writes the incoming data in its own transaction.
                            ' 2 raises CANCEL, which the inner generic handler replaces with the
                            ' cannot-calibrate message. Any other value writes nothing and goes on
                            ' to the reload.
                            If auditTrailLogs.Count > 0 Then
                                If updateInstrument = 0 Then
                                    ' no updating
                                    Throw New BxNoErrorMessageException
                                ElseIf updateInstrument = 6 Then
                                    ' update
                                    _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
                                    ' Signatures are verified before any update is written, only
                                    ' for a side whose ID is non-empty and whose rows appear in
                                    ' the diff. They are stored after the audit rows near the end
                                    ' of this block, still inside the same transaction.
                                    If _session.AppSettings.AuditTrail.ElectronicSignature Then
                                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" And _
                                        isPopToChange = True Then
                                            ' receive for positions
                                            PosSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.POSCODE, DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID)
                                        End If
                                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" And _
                                           isDevToChange = True Then
                                            ' receive for devices
                                            DevSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.DEVCODE, DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID)
                                        End If
                                    End If

                                    ' sOldInstrument is handed to UpdateDevice. The audit step
                                    ' below adds a manufacturer/model row only if it is not
                                    ' Nothing by then. auditTrailEntryUpdateInstr collects entries
                                    ' from UpdateFunction, which are logged as created measurement
                                    ' units.
                                    Dim sOldInstrument As String = Nothing
                                    Dim auditTrailEntryUpdateInstr As ArrayList = New ArrayList
                                    ' Position side. When the incoming procedure has no DbCode
                                    ' yet, it takes the stored procedure's code so that
                                    ' UpdateProcedure writes over the stored row. The function is
                                    ' then updated by PosFuncCode, and the position by PosCode.
                                    If jiPosDev.PosFuncCode <> 0 AndAlso jiPosDev.PosFuncCode <> 0 Then
                                        ' update only procedure and join. UpdateFunction will rename to instrument name if it is changed
                                        If eventResult.CalnProcedure.DbCode = 0 AndAlso Not storeCalProc Is Nothing Then
                                            eventResult.CalnProcedure.SetDbCode(storeCalProc.DbCode)
                                        End If
                                        dbioCalProcedure.UpdateProcedure(saveSource, eventResult.CalnProcedure, _session.DbConnection, _session.DbTransaction)

                                        dbioInstrumentExt.UpdateFunction(saveSource, eventResult.CalnProcedure.InstruFunction, jiPosDev.PosFuncCode, auditTrailEntryUpdateInstr, _session.DbConnection, _session.DbTransaction)

                                        'Update transition period for the position
                                        dbIOPositionExt.UpdatePosition(jiPosDev.PosCode, _
                                                                       eventResult.CalnProcedure.InstruFunction, _
                                                                       _session.AppSettings.GeneralSettings.PlantSeparator, _
                                                                       _session.DbConnection, _
                                                                       _session.DbTransaction)
                                    End If

                                    ' Device side. Whenever a stored procedure was loaded, the
                                    ' procedure code is looked up by DevFuncCode and overrides the
                                    ' incoming DbCode. If both position and device functions
                                    ' exist, both blocks run, and the device lookup's code is the
                                    ' one left on eventResult.CalnProcedure.
                                    If jiPosDev.DevFuncCode <> 0 AndAlso jiPosDev.DevFuncCode <> 0 Then
                                        If Not storeCalProc Is Nothing Then
                                            Dim iProcCode As Integer = dbioCalProcedure.GetProcedureCodeByFuncCode(jiPosDev.DevFuncCode, True, _session.DbConnection, _session.DbTransaction)
                                            eventResult.CalnProcedure.SetDbCode(iProcCode)
                                        End If
                                        ' update only procedure and join. UpdateFunction will rename to instrument name if it is changed
                                        dbioCalProcedure.UpdateProcedure(saveSource, eventResult.CalnProcedure, _session.DbConnection, _session.DbTransaction)

                                        dbioInstrumentExt.UpdateFunction(saveSource, eventResult.CalnProcedure.InstruFunction, jiPosDev.DevFuncCode, auditTrailEntryUpdateInstr, _session.DbConnection, _session.DbTransaction)

                                        ' The device row is updated from the incoming function,
                                        ' with sOldInstrument passed along for the audit step that
                                        ' follows.
                                        dbioDeviceExt.UpdateDevice(jiPosDev.DevCode, eventResult.CalnProcedure.InstruFunction, sOldInstrument, _session.DbConnection, _session.DbTransaction)
                                    End If
                                    ' Rows for a new manufacturer/model and for each created
                                    ' measurement unit are appended to the diff rows. The whole
                                    ' list is then written through AddToAuditTrail inside the
                                    ' update transaction.
                                    If _session.AppSettings.AuditTrail.Enabled Then
                                        'Update 
                                        'ADD To AuditTrail
                                        If sOldInstrument IsNot Nothing Then
                                            Dim auditTrailNewInstr As ValleRo.AuditTrail.AuditLogRow = New ValleRo.AuditTrail.AuditLogRow
                                            auditTrailNewInstr.ObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("MANUFACTUR") & "/" & _session.DbhAuditTrail.GetFriendlyObjectName("MODEL")
                                            auditTrailNewInstr.ObjectRef = sOldInstrument.ToString()
                                            auditTrailNewInstr.ChangeAction = _session.UIText.GetuniversalText("CREATED", "Created")
                                            auditTrailNewInstr.Date = Now()
                                            auditTrailLogs.Add(auditTrailNewInstr)
                                        End If

                                        ' Null entries in the collected list are skipped. Each
                                        ' remaining entry becomes a created MEASUNIT row whose
                                        ' reference is the entry's ToString text.
                                        If Not auditTrailEntryUpdateInstr Is Nothing AndAlso auditTrailEntryUpdateInstr.Count > 0 Then
                                            'ADD To AuditTrail
                                            Dim auditTrailEntry As Object = Nothing
                                            For Each auditTrailEntry In auditTrailEntryUpdateInstr
                                                If Not auditTrailEntry Is Nothing Then
                                                    Dim auditTrailNewInstr As ValleRo.AuditTrail.AuditLogRow = New ValleRo.AuditTrail.AuditLogRow
                                                    auditTrailNewInstr.ObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT")
                                                    auditTrailNewInstr.ObjectRef = auditTrailEntry.ToString
                                                    auditTrailNewInstr.ChangeAction = _session.UIText.GetuniversalText("CREATED", "Created")
                                                    auditTrailNewInstr.Date = Now()
                                                    auditTrailLogs.Add(auditTrailNewInstr)
                                                End If
                                            Next
                                        End If
                                        Dim auditTrailLogRow As ValleRo.AuditTrail.AuditLogRow
                                        For Each auditTrailLogRow In auditTrailLogs
                                            AddToAuditTrail(auditTrailLogRow)
                                        Next
                                    End If

                                    ' The signatures verified at the start of the update are
                                    ' stored against the PosCode and DevCode from jiPosDev, under
                                    ' the same ID and change-flag conditions.
                                    If _session.AppSettings.AuditTrail.ElectronicSignature Then
                                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" And _
                                        isPopToChange = True Then
                                            ' receive for positions
                                            _session.ElectronicSignatureServices.SaveSignature(PosSignature, New ValleRo.RenleRo.Pos("", jiPosDev.PosCode), Nothing)
                                        End If
                                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" And _
                                           isDevToChange = True Then
                                            ' receive for devices
                                            _session.ElectronicSignatureServices.SaveSignature(DevSignature, New ValleRo.RenleRo.Dev("", jiPosDev.DevCode), Nothing)
                                        End If
                                    End If

                                    ' Commits the instrument update on its own, before the result
                                    ' transaction opens further down.
                                    _session.CommitTransaction()
                                ElseIf updateInstrument = 2 Then
                                    ' cancel
                                    Throw New Exception(sCancelElecSign, New Exception("CANCEL"))
                                End If
                            Else ' auditTrailLogs.Count = 0 
                                ' check if function has changed
                                If eventResult.CalnProcedure.InstruFunction.Input.Category = ValtaRa.Constants.Categories.DigitalVariable Or _
                                (Not eventResult.CalnProcedure.InstruFunction.Output Is Nothing AndAlso eventResult.CalnProcedure.InstruFunction.Output.Category = ValtaRa.Constants.Categories.DigitalVariable) Then
                                    ' With no differences, a function with a digital input or
                                    ' output still gets its DigitalInstrumentData written when it
                                    ' is non-zero, once for the position function and once for the
                                    ' device function. The transaction is opened and committed
                                    ' even if nothing ends up written.
                                    _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
                                    If TypeOf (eventResult.CalnProcedure.InstruFunction.Input) Is IOBlockDigital Then
                                        If Not (DirectCast(eventResult.CalnProcedure.InstruFunction.Input, IOBlockDigital)).DigitalInstrumentData = 0 Then
                                            If jiPosDev.PosFuncCode <> 0 AndAlso jiPosDev.PosFuncCode <> 0 Then
                                                dbioInstrument.UpdateDigitalInstrumentData(saveSource, eventResult.CalnProcedure.InstruFunction.Input, jiPosDev.PosFuncCode, _session.DbConnection, _session.DbTransaction)
                                            End If
                                            If jiPosDev.DevFuncCode <> 0 AndAlso jiPosDev.DevFuncCode <> 0 Then
                                                dbioInstrument.UpdateDigitalInstrumentData(saveSource, eventResult.CalnProcedure.InstruFunction.Input, jiPosDev.DevFuncCode, _session.DbConnection, _session.DbTransaction)
                                            End If
                                        End If
                                    End If
                                    ' The output side is checked only when an Output exists. The
                                    ' input side needs no such test, because Input.Category was
                                    ' already read in the condition above.
                                    If Not eventResult.CalnProcedure.InstruFunction.Output Is Nothing Then
                                        If TypeOf (eventResult.CalnProcedure.InstruFunction.Output) Is IOBlockDigital Then
                                            If Not (DirectCast(eventResult.CalnProcedure.InstruFunction.Output, IOBlockDigital)).DigitalInstrumentData = 0 Then
                                                If jiPosDev.PosFuncCode <> 0 AndAlso jiPosDev.PosFuncCode <> 0 Then
                                                    dbioInstrument.UpdateDigitalInstrumentData(saveSource, eventResult.CalnProcedure.InstruFunction.Output, jiPosDev.PosFuncCode, _session.DbConnection, _session.DbTransaction)
                                                End If
                                                If jiPosDev.DevFuncCode <> 0 AndAlso jiPosDev.DevFuncCode <> 0 Then
                                                    dbioInstrument.UpdateDigitalInstrumentData(saveSource, eventResult.CalnProcedure.InstruFunction.Output, jiPosDev.DevFuncCode, _session.DbConnection, _session.DbTransaction)
                                                End If
                                            End If
                                        End If
                                    End If
                                    _session.CommitTransaction()
                                End If
                            End If

                        End If

                        ' The incoming interpolation mode is saved before
                        ' eventResult.CalnProcedure is replaced by the reloaded one. It is written
                        ' back afterwards to the Relationship that eventResult.InstruFunction then
                        ' exposes. When the relationship is not TrUserDefinedCalPoints, nothing is
                        ' copied and the NaturalCubicSpline default goes unused.
                        Dim interpMode As ValtaRa.Constants.InterpolationModes = ValtaRa.Constants.InterpolationModes.NaturalCubicSpline
                        If TypeOf (eventResult.InstruFunction.Relationship) Is ValtaRa.TrUserDefinedCalPoints Then
                            interpMode = CType(eventResult.InstruFunction.Relationship, ValtaRa.TrUserDefinedCalPoints).InterpolationMode
                        End If

                        ' read from database the new information about the procedure
                        Dim instrFunc2 As InstrumentFunction = New PelbeRia(jointExist)
                        ' The procedure is reloaded from the database by joint key after any
                        ' update, so the result is saved against stored procedure data.
                        ' DevFuncNotActivePos carries the position-deviation state read at the top
                        ' of this Try.
                        eventResult.CalnProcedure = dbioCalProcedureExt.GetInstrumentData(instrFunc2, DevFuncNotActivePos, sPlantSeparator, _session.DbConnection, Nothing)

                        If TypeOf (eventResult.InstruFunction.Relationship) Is ValtaRa.TrUserDefinedCalPoints Then
                            CType(eventResult.InstruFunction.Relationship, ValtaRa.TrUserDefinedCalPoints).InterpolationMode = interpMode
                        End If

                    Catch ex As BxNoErrorMessageException
                        ' information about that the procedure should be updated
                        Dim strDiff As String = ""
                        ' Each diff row becomes a line of the form ObjectRef/field: before ==>
                        ' after. Example: ObjectRef PT-1, field text Range and values 0 and 10
                        ' give "PT-1/Range: 0 ==> 10" and a line break. One extra blank line
                        ' follows the last row, before the explanation text.
                        If Not auditTrailLogs Is Nothing Then
                            If auditTrailLogs.Count > 0 Then
                                For Each auditTrailLogRow As ValleRo.AuditTrail.AuditLogRow In auditTrailLogs
                                    strDiff &= auditTrailLogRow.ObjectRef & "/" & getFriendFieldText(auditTrailLogRow.Field) & ": " & auditTrailLogRow.ValueBefore.ToString & " ==> " & auditTrailLogRow.ValueAfter.ToString
                                    strDiff &= vbCrLf
                                Next
                                strDiff &= vbCrLf
                            End If
                        End If

                        ' The tag tells the caller what to offer next. If any edit permission is
                        ' missing, the tag is CANCELUPDATE when results exist and
                        ' AllowReceiveOnlyResults is set, and NOACCESS otherwise. With all
                        ' permissions, the tag is UPDATE when results-only receiving is off and
                        ' SELECTUPDATE when it is on.
                        Dim bEAllowed As Boolean = _session.AppSettings.Calibration.AllowReceiveOnlyResults
                        If Not _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_EDIT) _
                        Or Not _session.ActionAllowed(ActionCodes.CALIBRATION_PROCEDURE_EDIT) _
                        Or Not _session.ActionAllowed(ActionCodes.DEVICE_EDIT) _
                        Or Not _session.ActionAllowed(ActionCodes.POSITION_EDIT) Then
                            If eventResult.Repeats.Count > 0 And bEAllowed Then
                                strDiff &= _session.UIText.GetMessageText("CancelUpdate_instrument_result", "Instrument data in Calibrator and ELVILIX database differs! You do not have permission to update the instrument in ELVILIX. Select 'Yes' to receive the results anyway. Then all error calculations will be recalculated according to the settings in ELVILIX's database. Select 'No' to leave the results/instrument in the calibrator.")
                                If _session.IsTransactionPending Then
                                    _session.RollbackTransaction()
                                End If
                                ' Exceptions thrown inside this handler are not caught by the
                                ' sibling Catch below. They go straight to the outer handler,
                                ' which keeps their InnerException tag.
                                Throw New Exception(strDiff, New Exception("CANCELUPDATE"))
                            End If
                            strDiff &= _session.UIText.GetMessageText("CancelUpdate_instrument_nopermission", "Instrument data in Calibrator and ELVILIX database differs! You do not have permission to update the instrument in ELVILIX.")
                            If _session.IsTransactionPending Then
                                _session.RollbackTransaction()
                            End If
                            Throw New Exception(strDiff, New Exception("NOACCESS"))
                        Else
                            If Not bEAllowed Then
                                strDiff &= _session.UIText.GetMessageText("Update_instrumentdata", "Instrument data in Calibrator and ELVILIX database differs! When receiving results the instrument in the database will be updated according to the instrument in the calibrator.")
                                If _session.IsTransactionPending Then
                                    _session.RollbackTransaction()
                                End If
                                Throw New Exception(strDiff, New Exception("UPDATE"))
                            Else
                                strDiff &= _session.UIText.GetMessageText("Update_instrument_select", "Instrument data in Calibrator and ELVILIX database differs! Select 'Yes' to update the Instruments in the database according to the instrument in the calibrator and receive the results. Select 'No' to only receive the results. If 'No' is selected all error calculations will be recalculated according to the settings in ELVILIX's database.")
                                If _session.IsTransactionPending Then
                                    _session.RollbackTransaction()
                                End If
                                Throw New Exception(strDiff, New Exception("SELECTUPDATE"))
                            End If
                        End If

                    Catch ex As Exception
                        ' Every other exception from the inner Try is replaced by a generic
                        ' cannot-calibrate message, except those tagged PROCEDURE_NOTE_TOO_LARGE.
                        ' The message names the function by GetFriendlyID and carries no
                        ' InnerException, so the outer handler reports it as a
                        ' BxErrorMessageException.
                        If Not ex.InnerException Is Nothing AndAlso ex.InnerException.Message = "PROCEDURE_NOTE_TOO_LARGE" Then
                            Throw
                        End If
                        Dim strErrorMsg As String = _session.UIText.GetMessageText("function_cannot_calibrate_message", "Function '%1' can't be calibrated! Check that calibration procedure exists or function settings are correct.", eventResult.GetFriendlyID)
                        If _session.IsTransactionPending Then
                            _session.RollbackTransaction()
                        End If
                        Throw New Exception(strErrorMsg)
                    End Try

                End If
                ' Approval is enforced only when results exist, the change management option is on
                ' and DenyNotApprovedRequired returns true for it. The check also runs after
                ' manual entry.
                If Not eventResult.Repeats Is Nothing AndAlso eventResult.Repeats.Count > 0 AndAlso _
                    _session.GetSAMModuleOptions().OptionChangeManagement AndAlso _session.AppSettings.DenyNotApprovedRequired(_session.GetSAMModuleOptions().OptionChangeManagement) Then
                    If Not IsInstrumentApproved(eventResult.InstruFunction) Then
                        If _session.IsTransactionPending Then
                            _session.RollbackTransaction()
                        End If
                        ' The message names the position ID when it is non-blank, otherwise the
                        ' device ID, otherwise an empty name. The exception has no InnerException,
                        ' so it reaches the caller as a BxErrorMessageException.
                        Dim sIDName As String = ""
                        If Not CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID Is Nothing AndAlso CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID.Trim.Length > 0 Then
                            sIDName = CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID
                        ElseIf Not CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID Is Nothing AndAlso CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID.Trim.Length > 0 Then
                            sIDName = CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID
                        End If
                        Dim exUnApprInstr As Exception = New Exception(_session.UIText.GetMessageText("Not_Approved_Instrument", "Calibration saving is not allowed, because instrument '%1' is not approved!", sIDName))
                        Throw New Exception(exUnApprInstr.Message)
                    End If
                End If

                ' Result transaction for the existing instrument. The result signature, the save,
                ' the audit rows, signature storage and CheckInObject are all committed together
                ' at the end of this branch.
                _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
                'Electronic Signature 
                If _session.AppSettings.AuditTrail.ElectronicSignature Then
                    If eventResult.Repeats.Count > 0 Then
                        ' The result signature is requested only when there are repeats. Its
                        ' target text is the event time, formatted with a UTC offset that includes
                        ' daylight saving.
                        CalResultSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.EVENTCODE, DateTimeHandler.ShowDateTimeWithUTCOffset(eventResult.Time, eventResult.CalibrationTimeUTCOffsetIncludingDayLightSaving, _session.AppSettings.GeneralSettings.ShowUTCOffset, eventResult.ShowDateOnly))
                    End If
                End If

                ' initCalDate is captured before the save so that the audit step can compare it
                ' afterwards. It comes from the interval when one is set, otherwise from the
                ' database by procedure DbCode. It stays DateTime.MinValue when neither source
                ' exists.
                Dim initCalDate As DateTime = DateTime.MinValue
                If Not eventResult.CalnProcedure.CalnIntrvl Is Nothing Then
                    initCalDate = eventResult.CalnProcedure.CalnIntrvl.StartDate
                ElseIf eventResult.CalnProcedure.DbCode <> 0 Then
                    initCalDate = dbioCalProcedure.GetInitCalDate(eventResult.CalnProcedure.DbCode, _session.DbConnection, _session.DbTransaction)
                End If

                ' The result, function and procedure locks are held only around
                ' dbioResult.SaveEventResult. The Finally releases all three whether the save
                ' succeeds or throws.
                _session.ReserveDataBase(Session.dblocks.DBLOCKRESULT)
                _session.ReserveDataBase(Session.dblocks.DBLOCKFUNCTION)
                _session.ReserveDataBase(Session.dblocks.DBLOCKPROCEDURE)
                Try
                    ' The due-for-calibration interval is built from the DueForCalibration
                    ' settings, with the value rounded away from zero, and handed to the save.
                    Dim dueForCalInterval As QuantityValue = New QuantityValue(New MeasUnit(-5, _session.AppSettings.DueForCalibration.IntervalUnit, "", 1.0, 0.0, _session.AppSettings.DueForCalibration.IntervalUnit), _
                                     New Value(_session.AppSettings.DueForCalibration.Interval, ValtaRa.Value.UseAwayFromZeroRounding))

                    ' Assigning to the function name sets the return value. Its EventCode is used
                    ' later to attach the result signature and for UpdateResult.
                    SaveEventResult = dbioResult.SaveEventResult(System.Windows.Forms.Application.ProductVersion, _
                                                                   eventResult, _
                                                                   _session.User, _
                                                                   sPlantSeparator, _
                                                                   genCert, _
                                                                   calBoxReq, _
                                                                   calibratorList, _
                                                                   dueForCalInterval, _
                                                                   _session.DbConnection, _
                                                                   _session.DbTransaction)
                Finally
                    _session.ReleaseDataBase(Session.dblocks.DBLOCKRESULT)
                    _session.ReleaseDataBase(Session.dblocks.DBLOCKFUNCTION)
                    _session.ReleaseDataBase(Session.dblocks.DBLOCKPROCEDURE)
                End Try

                If _session.AppSettings.AuditTrail.Enabled Then
                    If eventResult.Repeats.Count > 0 Then
                        Dim strObjectName As String = Nothing
                        Dim strObjectRef As String = Nothing
                        Dim strFieldName As String = Nothing
                        Dim strFieldValue As String = Nothing
                        Dim strEntityName As String = Nothing
                        Dim strInsertedValue As String = Nothing
                        ' A single audit row records the new calibration. When both IDs are set,
                        ' the position block runs second and overwrites the device names, so the
                        ' row is filed under the position.
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" Then
                            strObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("DEVICE")
                            strObjectRef = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID.ToString
                            strFieldName = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")
                            ' The function label is the instrument Name when it is non-empty,
                            ' otherwise Abbrn. Only when both are missing is the NAME column read
                            ' from FUNC by function code: DevFuncCode here and PosFuncCode in the
                            ' position block.
                            If DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name Is Nothing Then
                                strFieldValue = eventResult.InstruFunction.Abbrn
                            Else
                                If DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name.Length = 0 Then
                                    strFieldValue = eventResult.InstruFunction.Abbrn
                                Else
                                    strFieldValue = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name
                                End If
                            End If
                            If strFieldValue Is Nothing Then
                                ' get Abbreviation from function
                                Dim iFncCode As Integer = jiPosDev.DevFuncCode
                                strFieldValue = DbhGeneral.GetValueWhereX(iFncCode, "NAME", "FUNC", "FUNCCODE", _session)
                            End If
                        End If
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" Then
                            strObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("POSITION")
                            strObjectRef = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID.ToString
                            strFieldName = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")
                            If DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name Is Nothing Then
                                strFieldValue = eventResult.InstruFunction.Abbrn
                            Else
                                If DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name.Length = 0 Then
                                    strFieldValue = eventResult.InstruFunction.Abbrn
                                Else
                                    strFieldValue = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).Name
                                End If
                            End If
                            If strFieldValue Is Nothing Then
                                ' get Abbreviation from function
                                Dim iFncCode As Integer = jiPosDev.PosFuncCode
                                strFieldValue = DbhGeneral.GetValueWhereX(iFncCode, "NAME", "FUNC", "FUNCCODE", _session)
                            End If
                        End If
                        strEntityName = _session.DbhAuditTrail.GetFriendlyObjectName("CALREPEATHISTORY")

                        ' The logged time comes from the last repeat. An hour is added to its UTC
                        ' offset when the time was taken during daylight saving. Example: offset
                        ' +02:00 with CalnTimeIsDaylightSavingTime true is shown with +03:00.
                        Dim lastCalnRepeatResult As CalnRepeatResult = eventResult.Repeats.Item(eventResult.Repeats.Count - 1)
                        Dim timeAdjustment As TimeSpan = If(lastCalnRepeatResult.CalnTimeIsDaylightSavingTime, TimeSpan.FromHours(1), TimeSpan.FromHours(0))
                        strInsertedValue = DateTimeHandler.ShowDateTimeWithUTCOffset(lastCalnRepeatResult.CalnTime, lastCalnRepeatResult.CalnTimeUTCOffset.Add(timeAdjustment), _session.AppSettings.GeneralSettings.ShowUTCOffset, lastCalnRepeatResult.ShowDateOnly)
                        _session.DbhAuditTrail.ProcessAuditTrailLog(strObjectName & "/" & strFieldName & "/" & strEntityName, strObjectRef & "/" & strFieldValue & "/" & strInsertedValue, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                         "", "", "", "", "", False, Nothing, False)

                        ' Log Initial calibration date
                        Dim strOldDate As String = ""
                        ' Initial-date logging. The old value is initCalDate, or empty when it was
                        ' MinValue. The new value is the fixed interval's start date when set;
                        ' otherwise the event date if there was no old date; otherwise the old
                        ' value. Example: no stored date and a non-fixed interval give an old
                        ' value of "" and the event's short date as new, so a MODIFIED row is
                        ' written.
                        Dim strNewDate As String = ""
                        Dim defaultDate As DateTime = DateTime.MinValue

                        If Not initCalDate.Equals(defaultDate) Then
                            strOldDate = initCalDate.ToShortDateString
                        End If

                        If Not eventResult.CalnProcedure.CalnIntrvl Is Nothing AndAlso _
                        TypeOf eventResult.CalnProcedure.CalnIntrvl Is CalnIntrvlFixed AndAlso _
                        Not eventResult.CalnProcedure.CalnIntrvl.StartDate.Equals(defaultDate) Then
                            strNewDate = eventResult.CalnProcedure.CalnIntrvl.StartDate.ToShortDateString
                        ElseIf String.IsNullOrEmpty(strOldDate) Then
                            ' there were no date, but now there can be
                            strNewDate = eventResult.Time.ToShortDateString
                        Else
                            strNewDate = strOldDate
                        End If

                        ' Dates are compared as short-date strings, so two values on the same day
                        ' produce no audit row.
                        If strOldDate <> strNewDate Then
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strObjectName & "/" & strFieldName & "/" & _session.DbhAuditTrail.GetFriendlyObjectName("CALPROCEDURE"), strObjectRef & "/" & strFieldValue & "/" & eventResult.CalnProcedure.Name, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                                                                         "CALPROCEDURE", "INITCALDATE", getFriendFieldText("INITCALDATE"), DirectCast(strOldDate, Object), strNewDate, False, Nothing, False)
                        End If

                        ' Log next due date when it has been changed
                        strOldDate = ""
                        strNewDate = ""

                        ' Due-date logging compares the procedure's DueDate, read after the save,
                        ' with the interval's DueDate. A missing interval or CalnIntrvlNone gives
                        ' an empty new value, so an existing due date is logged as changing to
                        ' empty.
                        If Not eventResult.CalnProcedure.DueDate.Equals(defaultDate) Then
                            strOldDate = eventResult.CalnProcedure.DueDate.ToShortDateString
                        End If

                        If Not eventResult.CalnProcedure.CalnIntrvl Is Nothing AndAlso _
                        Not TypeOf eventResult.CalnProcedure.CalnIntrvl Is CalnIntrvlNone AndAlso _
                        Not eventResult.CalnProcedure.CalnIntrvl.DueDate.Equals(defaultDate) Then
                            strNewDate = eventResult.CalnProcedure.CalnIntrvl.DueDate.ToShortDateString
                        End If

                        If Not strOldDate = strNewDate Then
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strObjectName & "/" & strFieldName & "/" & _session.DbhAuditTrail.GetFriendlyObjectName("CALPROCEDURE"), strObjectRef & "/" & strFieldValue & "/" & eventResult.CalnProcedure.Name, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("MODIFIED", "Modified"), _
                                                                         "CALPROCEDURE", "DUEDATE", getFriendFieldText("DUEDATE"), DirectCast(strOldDate, Object), strNewDate, False, Nothing, False)
                        End If
                    End If
                End If

                If _session.AppSettings.AuditTrail.ElectronicSignature Then
                    'check how many results are received
                    If eventResult.Repeats.Count > 0 Then
                        ' When SaveSignature reports failure, the whole result transaction is
                        ' rolled back, including the result and the audit rows written above, and
                        ' CANCEL is raised.
                        If _session.ElectronicSignatureServices.SaveSignature(CalResultSignature, New ValleRo.RenleRo.Result("", 0, SaveEventResult.EventCode), Nothing) Then
                            If _session.AppSettings.AuditTrail.UseElecSignatureAsCalBy Then
                                dbioResult.UpdateResult(SaveEventResult.EventCode, _session.DbConnection, _session.DbTransaction) ' update calibrated by with signature user
                            End If
                        Else 'if the user doesn't succesfully fill the right information then roll back the whole process of saving the calibration
                            _session.RollbackTransaction()
                            Throw New Exception(sCancelElecSign, New Exception("CANCEL")) ' update was canceled by user!
                        End If
                    End If
                End If
                ' CheckInObject is called with the function code, only for non-manual saves and
                ' before the commit.
                If Not manEntry Then
                    CheckInObject(eventResult.InstruFunction.FunCode)
                End If
                _session.CommitTransaction()
            Else ' not jointExists
                ' Electronic signature of the calibration result
                Dim PosDevAppSignature As Signature = Nothing

                'TEST LICENSE LIMITATIONS
                If addInstr Then
                    ' Add path, reached only with addInstr. Licence counts for positions, devices
                    ' and both function kinds are tested before any permission check or write. All
                    ' of the add permissions are then required.
                    _session.TestItemCountLimits(TargetTypes.Position)
                    _session.TestItemCountLimits(TargetTypes.Device)
                    _session.TestItemCountLimits(TargetTypes.PositionFunction)
                    _session.TestItemCountLimits(TargetTypes.DeviceFunction)

                    If Not _session.ActionAllowed(ActionCodes.DEVICE_ADD) _
                    Or Not _session.ActionAllowed(ActionCodes.POSITION_ADD) _
                    Or Not _session.ActionAllowed(ActionCodes.FUNCTION_ADD) _
                    Or Not _session.ActionAllowed(ActionCodes.FUNCTION_ADD) Then
                        Dim strAddPermission As String = _session.UIText.GetMessageText("No_add_permission", "You do not have permissions to add instruments in ELVILIX. The instrument cannot be received!")
                        Throw New BxErrorMessageException(strAddPermission)
                    End If
                    'Check procedure note length
                    If Not updateInstrument = 6 Then
                        ' Same note-length rule as on the update path, again skipped when
                        ' updateInstrument is 6. It runs before the instrument transaction opens,
                        ' so a failure here leaves nothing to roll back.
                        If TypeOf (eventResult.CalnProcedure) Is ValtaRa.CalnProcedureCheckList Then
                            If dbIOGeneral.IsProcedureNoteTooLong(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureCheckList).CheckListDescription) Then
                                Dim sTooLong As String = _session.UIText.GetMessageText("Checklist_description_too_large", _
                                                                                    "The description field of checklist instrument is too large. Click OK to receive instrument and truncate the field, CANCEL to abort receive.")
                                Throw New Exception(sTooLong, New Exception("PROCEDURE_NOTE_TOO_LARGE"))
                            End If
                        Else
                            If dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.BeforeCalnNote) Or _
                                dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.AfterCalnNote) Or _
                                dbIOGeneral.IsProcedureNoteTooLong(eventResult.CalnProcedure.AdjustmentNote) Then

                                Dim sTooLong As String = _session.UIText.GetMessageText("Procedure_note_too_large", _
                                                                                    "The before/after/adjust notes of the instrument are too large. Click OK to receive instrument and truncate the too long notes, CANCEL to abort receive.")
                                Throw New Exception(sTooLong, New Exception("PROCEDURE_NOTE_TOO_LARGE"))
                            End If
                        End If
                    End If
                    ' First transaction of the add path. The audit rows, the instrument insert and
                    ' the position/device signatures are committed together before the result is
                    ' saved.
                    _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
                    'ADD To AuditTrail
                    If _session.AppSettings.AuditTrail.Enabled Then
                        Dim strDeviceObjectName As String = Nothing
                        Dim strObjectRef As String = Nothing
                        Dim strFunctionObjectName As String = Nothing
                        Dim strFunction As String = Nothing
                        Dim strProcedureObjectName As String = Nothing
                        Dim strProcedure As String = Nothing

                        ' In insert case all fields are new
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" Then
                            strDeviceObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("DEVICE")
                            strObjectRef = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID.ToString
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strDeviceObjectName, strObjectRef, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                 "", "", "", "", "", False, Nothing, False)
                            strFunctionObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")
                            strFunction = _session.UIText.GetuniversalText("Function", "Function")
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strDeviceObjectName & "/" & strFunctionObjectName, strObjectRef & "/" & strFunction, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                 "", "", "", "", "", False, Nothing, False)
                        End If

                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" Then
                            strDeviceObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("POSITION")
                            strObjectRef = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID.ToString
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strDeviceObjectName, strObjectRef, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                 "", "", "", "", "", False, Nothing, False)
                            strFunctionObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")
                            strFunction = _session.UIText.GetuniversalText("Function", "Function")
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strDeviceObjectName & "/" & strFunctionObjectName, strObjectRef & "/" & strFunction, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                 "", "", "", "", "", False, Nothing, False)
                        End If

                        strProcedureObjectName = _session.DbhAuditTrail.GetFriendlyObjectName("CALPROCEDURE")
                        strProcedure = _session.UIText.GetuniversalText("Procedure", "Procedure")
                        _session.DbhAuditTrail.ProcessAuditTrailLog(strDeviceObjectName & "/" & strFunctionObjectName & "/" & strProcedureObjectName, strObjectRef & "/" & strFunction & "/" & strProcedure, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                 "", "", "", "", "", False, Nothing, False)
                    End If
                    If _session.AppSettings.AuditTrail.ElectronicSignature Then
                        Dim strName As String
                        ' With a position, one signature covers the instrument. Its target is
                        ' "PositionID + name", where name is the device ID if present and the
                        ' position ID otherwise. Example: position P1 with device D1 gives "P1 +
                        ' D1"; P1 alone gives "P1 + P1". A device signature is requested only when
                        ' there is no position.
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" Then
                            If DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" Then
                                strName = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID
                            Else
                                strName = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID
                            End If
                            PosSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.POSCODE, DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID + " + " + strName)
                        Else
                            If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" Then
                                DevSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.DEVCODE, DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID)
                            End If
                        End If
                    End If

                    ' GetDefaultCalibrationInfo carries localized names for the default function
                    ' and procedure, plus the default function abbreviation, for AddPosDev to use.
                    Dim p_defCalInfo As GetDefaultCalibrationInfo = New GetDefaultCalibrationInfo( _
                        _session.UIText.GetuniversalText("Function", "Function"), _
                        _session.UIText.GetuniversalText("Procedure", "Procedure"), _
                        _session.UIText.GetuniversalText("DefaultFuncAbbr", "ud"))

                    ' Add instrument to table and obtain auditTrailEntry for manufacturer and ModelNumber in case of Device and table position in case of Position
                    Dim auditTrailEntry As Object = Nothing
                    Dim auditTrailEntryList As ArrayList = New ArrayList

                    ' AddPosDev inserts the instrument, and a False return raises an error.
                    ' auditTrailEntry and auditTrailEntryList are logged below only if they hold
                    ' entries once the call returns.
                    If Not dbioResult.AddPosDev(saveSource, eventResult, _session.AppSettings.GeneralSettings.PlantSeparator, auditTrailEntry, auditTrailEntryList, _session.DbConnection, _session.DbTransaction, p_defCalInfo) Then
                        Dim strErrorMsg As String = _session.UIText.GetMessageText("error_adding_instrument", "Error adding instrument to database!")
                        Throw New BxErrorMessageException(strErrorMsg)
                    End If
                    If _session.AppSettings.AuditTrail.Enabled Then
                        'ADD To AuditTrail
                        If Not auditTrailEntry Is Nothing Then
                            Dim strObjectName As String = _session.DbhAuditTrail.GetFriendlyObjectName("MANUFACTUR") & "/" & _session.DbhAuditTrail.GetFriendlyObjectName("MODEL")
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strObjectName, auditTrailEntry.ToString(), DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                     "", "", "", "", "", False, Nothing, False)
                        End If
                        If Not auditTrailEntryList Is Nothing AndAlso auditTrailEntryList.Count > 0 Then
                            'ADD To AuditTrail
                            Dim auditTrailEntry1 As Object = Nothing
                            For Each auditTrailEntry1 In auditTrailEntryList
                                If Not auditTrailEntry1 Is Nothing Then
                                    _session.DbhAuditTrail.ProcessAuditTrailLog(_session.DbhAuditTrail.GetFriendlyObjectName("MEASUNIT"), auditTrailEntry1.ToString(), DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                     "", "", "", "", "", False, Nothing, False)
                                End If
                            Next
                        End If
                    End If

                    ' Joint info is read again inside the transaction, so the signatures attach to
                    ' the codes just inserted.
                    If _session.AppSettings.AuditTrail.ElectronicSignature Then
                        jiPosDev = dbioInstrument.GetJointInfo(DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID, _
                                                         DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID, _
                                                         eventResult.InstruFunction.ChannelNumber, _
                                                         _session.DbConnection, _
                                                         _session.DbTransaction)

                        ' The position signature is saved with the device as a second target when
                        ' a device exists. A refusal rolls back the instrument insert and raises
                        ' CANCEL.
                        If jiPosDev.PosCode <> 0 Then
                            'both signatures are needed, or the position's alone when there is no device
                            If Not _session.ElectronicSignatureServices.SaveSignature(PosSignature, New ValleRo.RenleRo.Pos("", jiPosDev.PosCode), If(jiPosDev.DevCode <> 0, New ValleRo.RenleRo.Dev("", jiPosDev.DevCode), Nothing)) Then
                                _session.RollbackTransaction()
                                Throw New Exception(sCancelElecSign, New Exception("CANCEL")) ' add was canceled by user!
                            End If
                        End If
                        ' DevSignature is set only for instruments without a position, so this
                        ' runs only for device-only additions.
                        If jiPosDev.DevCode <> 0 And Not DevSignature Is Nothing Then
                            If Not _session.ElectronicSignatureServices.SaveSignature(DevSignature, New ValleRo.RenleRo.Dev("", jiPosDev.DevCode), Nothing) Then
                                _session.RollbackTransaction()
                                Throw New Exception(sCancelElecSign, New Exception("CANCEL")) ' add was canceled by user!
                            End If
                        End If
                    End If
                    ' From here on the new instrument is committed. A failure in the result save
                    ' rolls back only the second transaction.
                    _session.CommitTransaction()

                    '______________Load DEFAULT calibration procedure

                    jointExist = dbioResult.JointExist(eventResult, _session.DbConnection)

                    'read from database the new information about the procedure
                    If Not jointExist = 0 Then
                        ' JointExist is queried again after the commit to get the key for loading
                        ' the newly created default procedure. If it is still 0, the incoming
                        ' procedure is kept. The interpolation mode is preserved across the reload
                        ' as on the update path, and DevFuncNotActivePos is still False here.
                        Dim oldInterpolationMode As ValtaRa.Constants.InterpolationModes = ValtaRa.Constants.InterpolationModes.NaturalCubicSpline
                        If TypeOf (eventResult.InstruFunction.Relationship) Is ValtaRa.TrUserDefinedCalPoints Then
                            oldInterpolationMode = CType(eventResult.InstruFunction.Relationship, ValtaRa.TrUserDefinedCalPoints).InterpolationMode
                        End If
                        Dim instrFunc2 As InstrumentFunction = New PelbeRia(jointExist)

                        eventResult.CalnProcedure = dbioCalProcedureExt.GetInstrumentData(instrFunc2, DevFuncNotActivePos, sPlantSeparator, _session.DbConnection, Nothing)

                        If TypeOf (eventResult.InstruFunction.Relationship) Is ValtaRa.TrUserDefinedCalPoints Then
                            CType(eventResult.InstruFunction.Relationship, ValtaRa.TrUserDefinedCalPoints).InterpolationMode = oldInterpolationMode
                        End If

                    End If
                    ' Same approval rule as on the existing path, but applied after the instrument
                    ' is committed. A refusal leaves the new instrument in place and stops only
                    ' the result save.
                    If Not eventResult.Repeats Is Nothing AndAlso eventResult.Repeats.Count > 0 AndAlso _
                        _session.GetSAMModuleOptions().OptionChangeManagement AndAlso _session.AppSettings.DenyNotApprovedRequired(_session.GetSAMModuleOptions().OptionChangeManagement) Then
                        If Not IsInstrumentApproved(eventResult.InstruFunction) Then
                            If _session.IsTransactionPending Then
                                _session.RollbackTransaction()
                            End If
                            Dim sIDName As String = ""
                            If Not CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID Is Nothing AndAlso CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID.Trim.Length > 0 Then
                                sIDName = CType(eventResult.InstruFunction, ValtaRa.Instrument).PositionID
                            ElseIf Not CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID Is Nothing AndAlso CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID.Trim.Length > 0 Then
                                sIDName = CType(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID
                            End If
                            Dim exUnApprInstr As Exception = New Exception(_session.UIText.GetMessageText("Not_Approved_Instrument", "Calibration saving is not allowed, because instrument '%1' is not approved!", sIDName))
                            Throw New Exception(exUnApprInstr.Message)
                        End If
                    End If

                    ' Second transaction of the add path, for the result only. The result
                    ' signature is verified and stored only when electronic signatures are on
                    ' and results exist.
                    _session.BeginTransaction(Session.Islationlevel.ReadCommitted)
                    'Electronic Signature 
                    If _session.AppSettings.AuditTrail.ElectronicSignature AndAlso eventResult.Repeats.Count > 0 Then
                        ' The result signature is verified before the save, just as on the
                        ' existing path.
                        PosDevAppSignature = _session.ElectronicSignatureServices.VerifySignature(BxConst.ApproveTypes.ElectronicSignature, BxConst.QSignatureTargets.EVENTCODE, DateTimeHandler.ShowDateTimeWithUTCOffset(eventResult.Time, eventResult.CalibrationTimeUTCOffsetIncludingDayLightSaving, _session.AppSettings.GeneralSettings.ShowUTCOffset, eventResult.ShowDateOnly))
                    End If

                    Dim dueForCalInterval As QuantityValue = New QuantityValue(New MeasUnit(-5, _session.AppSettings.DueForCalibration.IntervalUnit, "", 1.0, 0.0, _session.AppSettings.DueForCalibration.IntervalUnit), _
                                New Value(_session.AppSettings.DueForCalibration.Interval, ValtaRa.Value.UseAwayFromZeroRounding))

                    ' Only the result lock is taken here, unlike the three locks of the existing
                    ' path. The Finally releases it on success and on failure.
                    _session.ReserveDataBase(Session.dblocks.DBLOCKRESULT)
                    Try
                        SaveEventResult = dbioResult.SaveEventResult(System.Windows.Forms.Application.ProductVersion, _
                                                                       eventResult, _
                                                                       _session.User, _
                                                                       sPlantSeparator, _
                                                                       genCert, _
                                                                       calBoxReq, _
                                                                       calibratorList, _
                                                                       dueForCalInterval, _
                                                                       _session.DbConnection, _
                                                                       _session.DbTransaction)

                    Finally
                        _session.ReleaseDataBase(Session.dblocks.DBLOCKRESULT)
                    End Try

                    'Add to AuditTrail
                    If _session.AppSettings.AuditTrail.Enabled Then
                        Dim strObjectNameRepHist As String
                        Dim strInsertedValue As String

                        Dim strObjectName2 As String = Nothing
                        Dim strObjectRef2 As String = Nothing
                        Dim strFieldName2 As String = Nothing
                        Dim strFieldValue2 As String = Nothing
                        ' The calibration audit row names the device or, when both IDs exist, the
                        ' position. The function label is the localized word Function, not a
                        ' stored name.
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID = "" Then
                            strObjectName2 = _session.DbhAuditTrail.GetFriendlyObjectName("DEVICE")
                            strObjectRef2 = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).DeviceID.ToString
                            strFieldName2 = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")
                            strFieldValue2 = _session.UIText.GetuniversalText("Function", "Function")
                        End If
                        If Not DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID = "" Then
                            strObjectName2 = _session.DbhAuditTrail.GetFriendlyObjectName("POSITION")
                            strObjectRef2 = DirectCast(eventResult.InstruFunction, ValtaRa.Instrument).PositionID.ToString
                            strFieldName2 = _session.DbhAuditTrail.GetFriendlyObjectName("FUNC")

                            strFieldValue2 = _session.UIText.GetuniversalText("Function", "Function")
                        End If
                        strObjectNameRepHist = _session.DbhAuditTrail.GetFriendlyObjectName("CALREPEATHISTORY")


                        If eventResult.Repeats.Count > 0 Then


                            ' Same last-repeat time and daylight-saving adjustment as on the
                            ' existing path. Nothing is logged when there are no repeats.
                            Dim lastCalnRepeatResult As CalnRepeatResult = eventResult.Repeats.Item(eventResult.Repeats.Count - 1)
                            Dim timeAdjustment As TimeSpan = If(lastCalnRepeatResult.CalnTimeIsDaylightSavingTime, TimeSpan.FromHours(1), TimeSpan.FromHours(0))
                            strInsertedValue = DateTimeHandler.ShowDateTimeWithUTCOffset(lastCalnRepeatResult.CalnTime, lastCalnRepeatResult.CalnTimeUTCOffset.Add(timeAdjustment), _session.AppSettings.GeneralSettings.ShowUTCOffset, lastCalnRepeatResult.ShowDateOnly)
                            _session.DbhAuditTrail.ProcessAuditTrailLog(strObjectName2 & "/" & strFieldName2 & "/" & strObjectNameRepHist, strObjectRef2 & "/" & strFieldValue2 & "/" & strInsertedValue, DirectCast(_session.User, ListObj).DbCode, "", _session.UIText.GetuniversalText("CREATED", "Created"), _
                                                                             "", "", "", "", "", False, Nothing, False)
                        End If
                    End If
                Else
                    ' Without addInstr, an instrument unknown to the database cannot be stored,
                    ' and this is raised as a BxErrorMessageException.
                    Dim unknownAdd As String = _session.UIText.GetMessageText("instrument_not_found", "Instrument was not found in the Database and therefore the calibration data can not be stored!")
                    Throw New BxErrorMessageException(unknownAdd)
                End If
                ' Reached only on the add path with addInstr, because the Else above always
                ' throws. The result signature is stored, or the result transaction is rolled back
                ' and CANCEL raised, just as on the existing path.
                If _session.AppSettings.AuditTrail.ElectronicSignature Then
                    'check how many results are received
                    If eventResult.Repeats.Count > 0 Then
                        If _session.ElectronicSignatureServices.SaveSignature(PosDevAppSignature, New ValleRo.RenleRo.Result("", 0, SaveEventResult.EventCode), Nothing) Then
                            If _session.AppSettings.AuditTrail.UseElecSignatureAsCalBy Then
                                dbioResult.UpdateResult(SaveEventResult.EventCode, _session.DbConnection, _session.DbTransaction) ' update calibrated by with signature user
                            End If
                        Else 'if the user doesn't succesfully fill the right information then roll back the whole process of saving the calibration
                            _session.RollbackTransaction()
                            Throw New Exception(sCancelElecSign, New Exception("CANCEL")) ' update was canceled by user!
                        End If
                    End If
                End If
                ' Commits the result, its audit row and its signature. The instrument itself was
                ' committed earlier.
                _session.CommitTransaction()
            End If
        Catch exNoData As BxNoDataExeption
            ' A BxNoDataExeption from the save becomes a localized message saying there are no
            ' completed calibration points.
            If _session.IsTransactionPending Then
                _session.RollbackTransaction()
            End If
            Throw New BxErrorMessageException(_session.UIText.GetuniversalText("No_Cal_Points", "Calibration does not have any completed calibration point. Calibration saving cancelled."))
        Catch exSign As BxSignatureException
            ' A signature exception keeps its message and gains the CANCEL tag, so the caller
            ' treats it like a user cancel.
            If _session.IsTransactionPending Then
                _session.RollbackTransaction()
            End If
            Throw New Exception(exSign.Message, New Exception("CANCEL"))
        Catch ex As Exception
            ' Exceptions that carry an InnerException are rethrown with the same message and inner
            ' exception, so tags such as REFERENCE, NOACCESS or UPDATE reach the caller.
            ' Exceptions without one become a BxErrorMessageException with the same message.
            If _session.IsTransactionPending Then
                _session.RollbackTransaction()
            End If
            If Not ex.InnerException Is Nothing Then
                Throw New Exception(ex.Message, ex.InnerException)
            Else
                Throw New BxErrorMessageException(ex.Message)
            End If
        End Try

        'Refresh trees if required.

        If _session.AppSettings.GeneralSettings.AutomaticRefresh = True Then
            ' The refresh runs only after a successful save, because every handler above rethrows.
            _session.RefreshTrees()
        End If

        ' The calibrator list is cleared after every successful save except subsequent-result
        ' saves (saveNewSubsequentResult or 132). For those, the list is kept for the next call.
        If Not (saveSource = ValtaRa.Constants.SaveSources.saveNewSubsequentResult Or saveSource = 132) Then
            ClearCalibratorList()
        End If
    End Function
#End Region

End Class
