' Gives callers, including remote ones, access to instrument, result, check-out and plant lookups
' by handing each request to the dbio* helpers or the session's handlers. Reads and result-point
' updates use separateDbConnection: it is opened only when it is found closed, and closed again
' only by the call that opened it. Saves, deletes and download lookups use _session.DbConnection
' with _session.DbTransaction, so their rows join the session's open transaction. _avgCalList is
' shared state: setAverageCalibratorList or ClearAverageCalibratorList decides which list
' UpdateAverageResults passes on. When AutomaticCheckOut is on, downloads and manual-entry calls
' also check positions or devices out or in, then refresh link status and the trees.
Imports System.IO
Imports System.Data.OleDb

Imports ValleRo.RenleRo
Imports ValleRo.RenleRo.Constants
Imports ValtaRa
Imports ValtaRa.Constants
Imports ValtaRa.Tasks
Imports WelmeRex
Imports WelmeRexExt
Imports AldeNex
Imports ValleRo
Imports ValleRo.AuditTrail

Imports ICallback = DordaLixInterface.ICallback

Imports BxLibCS
Imports SelsaRel

Partial Public Class InstrumentServices
    Inherits MarshalByRefObject         'to support remoting
    Implements ICallback, IClientFunctionCallsS2C
    Implements IInstrumentServices

#Region " Class variables and constructors "
#Region " Class variables "
    ' ''=========================================================================================
    ' ''Field Members and initialization
    ' ''=========================================================================================

#End Region 'Class variables
#End Region 'Class variables and constructors

    ''' <summary>
    ''' A non-blank PositionID takes precedence over DeviceID, and the device is checked only when
    ''' the position ID is Nothing or whitespace. If both are blank the result is False and no
    ''' approval query runs.
    ''' </summary>
    Private Function IsInstrumentApproved(ByVal insFunc As InstrumentFunction) As Boolean
        Dim oleDBCOnnectWasClosed As Boolean
        Try
            ' The connection is opened only if it is closed on entry. A caller that already had it
            ' open keeps it open, because the Finally block closes it only when this call opened
            ' it, even if the query throws.
            If separateDbConnection.State = ConnectionState.Closed Then
                oleDBCOnnectWasClosed = True
                separateDbConnection.Open()
            End If
            If insFunc.PositionID IsNot Nothing AndAlso insFunc.PositionID.Trim.Length > 0 Then
                Return dbIOPosition.IsApproved(insFunc.PositionID, separateDbConnection)
            ElseIf insFunc.DeviceID IsNot Nothing AndAlso insFunc.DeviceID.Trim.Length > 0 Then
                Return dbioDevice.IsApproved(insFunc.DeviceID, separateDbConnection)
            Else
                Return False
            End If
        Finally
            If oleDBCOnnectWasClosed Then
                separateDbConnection.Close()
                ' This resets the flag to False. Nothing reads it afterwards.
                oleDBCOnnectWasClosed = Nothing
            End If
        End Try
    End Function

    Public Function GetEventResult(ByVal eventCode As Integer) As EventResult
        Dim oleDBCOnnectWasClosed As Boolean
        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                oleDBCOnnectWasClosed = True
                separateDbConnection.Open()
            End If
            ' The extra-decimals setting from the calibration settings is passed with the event
            ' code, so the returned result uses the configured uncertainty precision.
            Return dbioResultExt.GetEventResult(eventCode, _session.AppSettings.Calibration.AdditionalUncertaintyDecimals, separateDbConnection)
        Finally
            If oleDBCOnnectWasClosed Then
                separateDbConnection.Close()
                oleDBCOnnectWasClosed = Nothing
            End If
        End Try
    End Function

    Public Function GetHistoryTrendData(ByVal funcCode As Integer) As ArrayList
        Dim oleDBCOnnectWasClosed As Boolean
        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                oleDBCOnnectWasClosed = True
                separateDbConnection.Open()
            End If
            ' Uses the same open-if-closed and close-only-if-opened handling of
            ' separateDbConnection as the lookups above.
            Return dbioResultExt.GetHistoryTrendData(funcCode, separateDbConnection)
        Finally
            If oleDBCOnnectWasClosed Then
                separateDbConnection.Close()
                oleDBCOnnectWasClosed = Nothing
            End If
        End Try
    End Function

    Public Sub UpdateResults(ByVal repeat As CalnRepeatResult)
        Dim oleDBCOnnectWasClosed As Boolean
        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                oleDBCOnnectWasClosed = True
                separateDbConnection.Open()
            End If
            ' The result points of the repeat are written on separateDbConnection, not in the
            ' session transaction, so this write does not wait for the session's commit.
            dbioResult.UpdateResultPoints(repeat, separateDbConnection)
        Finally
            If oleDBCOnnectWasClosed Then
                separateDbConnection.Close()
                oleDBCOnnectWasClosed = Nothing
            End If
        End Try
    End Sub
    Public Function UpdateAverageResults(ByVal eventCode As Integer, ByVal eventResult As EventResult) As EventResult
        ' Passes whatever list setAverageCalibratorList last stored. Before any set, or after
        ' ClearAverageCalibratorList, that list is Nothing. Unlike UpdateResults, this runs on the
        ' session connection and transaction.
        Return dbioResult.UpdateAverageResult(_avgCalList, eventCode, eventResult, _session.DbConnection, _session.DbTransaction)
    End Function

    Public Sub setAverageCalibratorList(ByVal calibList As CalibratorList)
        _avgCalList = calibList
    End Sub
    Public Sub ClearAverageCalibratorList()
        _avgCalList = Nothing
    End Sub


    ''' <summary>
    ''' Returns the same result as GetEventResult, typed as Object to match the interface signature.
    ''' </summary>
    Public Function GetEventResultObject(ByVal eventCode As Integer) As Object Implements IInstrumentServices.GetEventResultObject
        Dim oleDBCOnnectWasClosed As Boolean
        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                oleDBCOnnectWasClosed = True
                separateDbConnection.Open()
            End If
            Return dbioResultExt.GetEventResult(eventCode, _session.AppSettings.Calibration.AdditionalUncertaintyDecimals, separateDbConnection)
        Finally
            If oleDBCOnnectWasClosed Then
                separateDbConnection.Close()
                oleDBCOnnectWasClosed = Nothing
            End If
        End Try
    End Function


    Public Function GetUserList() As ValleRo.RenleRo.User() Implements ValleRo.IInstrumentServices.GetUserList
        ' The site-group setting, the current user and a False flag are passed, so what the list
        ' holds depends on those session values.
        Return _session.DbhUser.GetUsersList(_session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, False, _session)
    End Function

    Public Function GetCurrentUser() As ValleRo.RenleRo.User Implements ValleRo.IInstrumentServices.GetCurrentUser
        Return _session.User
    End Function

    Public Sub SaveCalPoints(ByVal calProcCode As Integer, ByVal calpointList As CalnPointsList, ByVal repeatType As RepeatTypes) Implements IInstrumentServices.SaveCalPoints
        ' Saved inside the session transaction. Nothing here commits it, so the points persist
        ' only when the session's transaction does.
        dbioCalProcedure.SaveCalPointsListByProcCode(calProcCode, calpointList, repeatType, _session.DbConnection, _session.DbTransaction, Nothing)
    End Sub

    Public Sub SaveCheckList(ByVal calProcCode As Integer, ByVal checkList As List(Of CheckListGroup)) Implements IInstrumentServices.SaveCheckList
        dbioCalProcedure.SaveCheckListByProcCode(calProcCode, checkList, _session.DbConnection, _session.DbTransaction)
    End Sub

    Public Sub SaveDownloadedInstr(ByVal Instr As ValtaRa.Instrument, ByVal calibID As ValtaRa.Calibrator, ByVal AreaNo As String, ByVal bcpikXML As String) Implements IInstrumentServices.SaveDownloadedInstr
        ' The download record is written first, using the configured ID-length handling. The
        ' check-out below happens after it inside the same transaction.
        dbioInstrument.SaveDownloadedInstr(Instr, calibID, AreaNo, bcpikXML, _session.AppSettings.Calibration.IdLenghtHandling, _session.DbConnection, _session.DbTransaction)
        'CheckOutPosition / posDev
        If _session.AppSettings.GeneralSettings.AutomaticCheckOut Then
            ' Trim turns Nothing into an empty string, so a missing PositionID falls through to
            ' the device branch instead of throwing.
            If Trim(Instr.PositionID).Length > 0 Then
                Dim pos As Pos = _session.DbhPosition.GetPositionObjectByID(Instr.PositionID)
                ' AreaNo is converted to the channel number. For example, "3" becomes channel 3,
                ' while a non-numeric area throws after the download row has already been written.
                ' The check-out note records the calibrator's ToString.
                _session.DbhPosition.CheckOutPosition(True, pos, CInt(AreaNo), _session.User, "Downloaded to Calibrator " & calibID.ToString)
                ' Only positions get their link status refreshed. The device branch below has no
                ' matching step.
                _session.RefreshLinkStatusForNewPositionList(pos)
            ElseIf Trim(Instr.DeviceID).Length > 0 Then
                _session.DbhDevice.CheckOutDevice(True, _session.DbhDevice.GetDeviceObjectByID(Instr.DeviceID), CInt(AreaNo), _session.User, "Downloaded to Calibrator " & calibID.ToString)
            End If
            ' The trees are refreshed even when neither ID was set and nothing was checked out.
            If _session.AppSettings.GeneralSettings.AutomaticRefresh Then _session.RefreshTrees()
        End If
    End Sub

    Public Sub DeleteDownloadedInstr(ByVal Instr As String, ByVal calibID As ValtaRa.Calibrator, ByVal areaNo As String) Implements ValleRo.IInstrumentServices.DeleteDownloadedInstr
        dbioInstrument.DeleteDownloadedInstr(Instr, calibID, areaNo, _session.DbConnection, _session.DbTransaction)
    End Sub

    Public Function GetBCPIKList(ByVal cutType As ValtaRa.Constants.IdLenghtHandling, ByVal calibID As ValtaRa.Calibrator) As ArrayList Implements ValleRo.IInstrumentServices.GetBCPIKList
        Return dbioInstrument.GetBCPIKList(cutType, calibID, _session.DbConnection, _session.DbTransaction)
    End Function

    Public Function GetPosDevIDByBCPIK(ByVal BCPIKxml As String, ByVal calibID As ValtaRa.Calibrator) As ValtaRa.Instrument Implements ValleRo.IInstrumentServices.GetPosDevIDByBCPIK
        Return dbioInstrument.GetPosDevIDByBCPIK(BCPIKxml, calibID, _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' Check Out Position/ Device
    ''' </summary>
    ''' <param name="FuncCode">function code</param>
    ''' <remarks></remarks>
    Public Sub CheckOutObject(ByVal FuncCode As Integer) Implements ValleRo.IInstrumentServices.CheckOutObject
        'Check Out Position/ Device
        If _session.AppSettings.GeneralSettings.AutomaticCheckOut Then
            ' The function's owner decides whether a position or a device is checked out. The
            ' channel comes from the function itself, not from a calibrator area.
            Dim obj As RenleRo.Base = _session.DbhFunction.GetFuncOwner(FuncCode)
            If TypeOf obj Is Pos Then
                _session.DbhPosition.CheckOutPosition(True, CType(obj, Pos), _session.DbhFunction.GetFunctionChannel(FuncCode), _session.User, "Check Out For Manual Entry")
                _session.RefreshLinkStatusForNewPositionList(CType(obj, Pos))
            ElseIf TypeOf obj Is Dev Then
                _session.DbhDevice.CheckOutDevice(True, CType(obj, Dev), _session.DbhFunction.GetFunctionChannel(FuncCode), _session.User, "Check Out For Manual Entry")
            End If
            ' Runs even when the owner is neither a Pos nor a Dev and nothing was checked out.
            If _session.AppSettings.GeneralSettings.AutomaticRefresh Then _session.RefreshTrees()
        End If
    End Sub

    Public Sub CheckInObject(ByVal FuncCode As Integer) Implements ValleRo.IInstrumentServices.CheckInObject
        'Check In Position / Device
        If _session.AppSettings.GeneralSettings.AutomaticCheckOut Then
            ' Mirrors CheckOutObject, but check-in passes no user or note, only the owner and the
            ' function's channel.
            Dim obj As RenleRo.Base = _session.DbhFunction.GetFuncOwner(FuncCode)
            If TypeOf obj Is Pos Then
                _session.DbhPosition.CheckInPosition(True, CType(obj, Pos), _session.DbhFunction.GetFunctionChannel(FuncCode))
                _session.RefreshLinkStatusForNewPositionList(CType(obj, Pos))
            ElseIf TypeOf obj Is Dev Then
                _session.DbhDevice.CheckInDevice(True, CType(obj, Dev), _session.DbhFunction.GetFunctionChannel(FuncCode))
            End If
            If _session.AppSettings.GeneralSettings.AutomaticRefresh Then _session.RefreshTrees()
        End If

    End Sub

    ''' <summary>
    ''' get instrument from BCPIK label from Calibrator Instruments table!!
    ''' </summary>
    ''' <param name="instr">instrument</param>
    ''' <param name="calibID">calibrator serial number</param>
    ''' <returns>Id's of instrument in the case it is downloaded, otherway Nothing.</returns>
    Public Function GetPosDevData(ByVal instr As ValtaRa.Instrument, ByVal calibID As ValtaRa.Calibrator, ByVal areaNo As String) As ValtaRa.Instrument Implements IInstrumentServices.GetPosDevData
        ' The lookup is keyed on the instrument, calibrator and area together, inside the session
        ' transaction.
        Return dbioInstrument.GetPosDevData(instr, calibID, areaNo, _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' For custom integration. To save downloaded instrument details
    ''' </summary>
    ''' <param name="posID">position id</param>
    ''' <param name="devID">device id</param>
    ''' <param name="channelNumber">channel code</param>
    ''' <param name="calibID">calibrator serial number</param>
    ''' <param name="locationInCalibrator">Location in a calibrator. Usually areaNo (booth)</param>
    Public Sub SaveDownloadedInstrCI(ByVal posID As String, ByVal devID As String, ByVal channelNumber As Integer, ByVal calibID As ValtaRa.Calibrator, ByVal locationInCalibrator As String) Implements IInstrumentServices.SaveDownloadedInstrCI
        ' Unlike SaveDownloadedInstr, this only records the link. No automatic check-out or tree
        ' refresh follows.
        dbioInstrument.SaveDownloadedInstrCI(posID, devID, channelNumber, calibID, locationInCalibrator, _session.DbConnection, _session.DbTransaction)
    End Sub

    ''' <summary>
    ''' delete downloaded Instrument
    ''' </summary>
    ''' <param name="deviceID">device ID</param>
    ''' <param name="channelNumber">Channel number</param>
    ''' <param name="calibID">Calibrator id (serial no)</param>
    Public Sub DeleteDownloadedInstrCI(ByVal deviceID As String, ByVal channelNumber As Integer, ByVal calibID As ValtaRa.Calibrator) Implements IInstrumentServices.DeleteDownloadedInstrCI
        dbioInstrument.DeleteDownloadedInstrCI(deviceID, channelNumber, calibID, _session.DbConnection, _session.DbTransaction)
    End Sub

    Public Function GetProcedureCI(ByVal locationInCalibrator As String, ByVal calibID As ValtaRa.Calibrator) As CalnProcedure Implements ValleRo.IInstrumentServices.GetProcedureCI
        Dim posId As String = Nothing
        Dim devId As String = Nothing
        Dim channel As Integer
        Dim proc As CalnProcedure = Nothing
        ' GetPosDevDataCI fills posId, devId and channel by reference and reports whether a record
        ' was found. The procedure is built only on success, so an unknown location returns
        ' Nothing.
        If dbioInstrument.GetPosDevDataCI(locationInCalibrator, calibID, posId, devId, channel, _session.DbConnection, _session.DbTransaction) Then
            proc = GetProcedure(posId, devId, channel, True)
        End If
        Return proc
    End Function

    Public Function ObjectAllowedForCurrentUser(ByVal posID As String, ByVal devID As String) As Boolean Implements IInstrumentServices.ObjectAllowedForCurrentUser
        Dim allowed As Boolean
        ' The position is checked first. Trim treats Nothing as empty, and with both IDs blank the
        ' Boolean default of False is returned.
        If Trim(posID).Length > 0 Then
            Dim pos As Pos = _session.DbhPosition.GetPositionObjectByID(posID)
            allowed = _session.ObjectAllowedForCurrentUser(pos, False)
        ElseIf Trim(devID).Length > 0 Then
            Dim dev As Dev = _session.DbhDevice.GetDeviceObjectByID(devID)
            allowed = _session.ObjectAllowedForCurrentUser(dev, False)
        End If
        Return allowed
    End Function

    ''' <summary>
    ''' Refresh Function in model tree
    ''' </summary>
    ''' <param name="funcCode">function code</param>
    ''' <returns>FuncBase</returns>
    ''' <remarks></remarks>
    Public Function RefreshFunctionObject(ByVal funcCode As Integer) As RenleRo.FuncBase Implements ValleRo.IInstrumentServices.RefreshFunctionObject
        ' The function is found again by reloading its owner's sub-items, not by a direct lookup.
        Dim obj As RenleRo.Base = _session.DbhFunction.GetFuncOwner(funcCode)
        Dim itemList As Base() = Nothing
        If TypeOf obj Is Pos Then
            itemList = _session.DbhPosition.GetSubItemsForPos(CType(obj, Pos))
        ElseIf TypeOf obj Is Dev Then
            itemList = _session.DbhDevice.GetSubItemsForDev(CType(obj, Dev))
        Else
            Return Nothing
        End If
        If itemList IsNot Nothing AndAlso itemList.Length > 0 Then
            ' Linear scan that returns the first FuncBase whose FuncCode matches. For example,
            ' with funcCode 42 and items [Func 17, Func 42], the second item is returned. If no
            ' item matches, or the owner has no sub-items, the result is Nothing.
            For Each item As Base In itemList
                If TypeOf item Is FuncBase Then
                    If CType(item, FuncBase).FuncCode = funcCode Then Return CType(item, FuncBase)
                End If
            Next
            Return Nothing
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Get Friendly Plant Descrition From DB
    ''' </summary>
    ''' <param name="plantCode">Plant Code</param>
    ''' <returns>Friendly Plant Description from sql server</returns>
    Public Function GetFriendlyPlantPathByPlantCode(ByVal plantCode As Integer) As String Implements IClientFunctionCallsS2C.GetFriendlyPlantPathByPlantCode
        ' The configured plant separator is converted to a string and passed to the helper that
        ' builds the path.
        Return dbIOPlant.GetFriendlyPathForPlant(plantCode, CStr(_session.AppSettings.GeneralSettings.PlantSeparator), _session.DbConnection, _session.DbTransaction)
    End Function

    ''' <summary>
    ''' Get Plant Code for the Friendly Plant Descrition
    ''' </summary>
    ''' <param name="sFriendlyPath">String Friendly Plant Path Position In DB</param>
    ''' <param name="sSeparator">String PlantSeparator From DB</param>
    ''' <returns>Plant Code for the specified Friendly Plant Path Position </returns>
    Public Function GetPlantCodeForFriendlyPath(ByVal sFriendlyPath As String, ByVal sSeparator As Char) As Integer Implements IClientFunctionCallsS2C.GetPlantCodeForFriendlyPath
        ' Reverses GetFriendlyPlantPathByPlantCode, but the caller supplies the separator instead
        ' of it being read from settings.
        Return dbIOPlant.GetPlantCodeForFriendlyPath(sFriendlyPath, sSeparator, _session.DbConnection, _session.DbTransaction)
    End Function

#Region " Application Defn. Management Section "

    Public Overrides Function InitializeLifetimeService() As Object
        ' The base lease is cast to ILease so its timing can be adjusted for this remoted object.
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = DirectCast(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)

        ' Lease properties can only be changed while the lease is still Initial, so later calls
        ' return the lease untouched.
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            ' The object stays alive 30 seconds at first, waits up to 30 seconds for sponsors, and
            ' each remote call keeps at least 10 seconds left on the lease.
            lease.InitialLeaseTime = _
             System.TimeSpan.FromSeconds(30)
            lease.SponsorshipTimeout = _
             System.TimeSpan.FromSeconds(30)
            lease.RenewOnCallTime = _
             System.TimeSpan.FromSeconds(10)
        End If

        Return lease
    End Function

#End Region


    ''' <summary>
    ''' Process audit with required parameters. Fill other required field 
    ''' </summary>
    ''' <param name="sAuditLogRow">Audit record to be added</param>
    ''' <remarks></remarks>
    Private Sub AddToAuditTrail(ByVal sAuditLogRow As AuditLogRow)
        ' Nothing or an empty action becomes the localized "Modified" text, with "Modified" as the
        ' fallback. The second test is guarded, so Or evaluating both sides does not throw.
        If sAuditLogRow.ChangeAction Is Nothing Or (sAuditLogRow.ChangeAction IsNot Nothing AndAlso sAuditLogRow.ChangeAction.Length = 0) Then
            sAuditLogRow.ChangeAction = _session.UIText.GetuniversalText("MODIFIED", "Modified")
        End If
        ' The friendly field text is always derived from Field, replacing any value the caller
        ' set.
        sAuditLogRow.FriendField = getFriendFieldText(sAuditLogRow.Field)
        ' A user with a nonzero DbCode gets name and title read from the database in the session
        ' transaction. Otherwise, a user with a UserID gets the name from ToString and the title
        ' is left as supplied. With no user, the user fields stay unchanged.
        If _session.User IsNot Nothing AndAlso _session.User.DbCode <> 0 Then
            sAuditLogRow.UserId = _session.User.UserID.ToString
            sAuditLogRow.UserName = dbioResult.getUserName(_session.User.DbCode, _session.DbConnection, _session.DbTransaction)    'fixing issue H-4584
            sAuditLogRow.UserTitle = dbioResult.getUserTitle(_session.User.DbCode, _session.DbConnection, _session.DbTransaction)

        ElseIf _session.User IsNot Nothing AndAlso _session.User.UserID.Length > 0 Then
            sAuditLogRow.UserId = _session.User.UserID.ToString
            sAuditLogRow.UserName = _session.User.ToString
        End If
        ' The row is handed on only after all derived fields are filled.
        _session.DbhAuditTrail.ProcessAuditTrailLog(sAuditLogRow)
    End Sub

#Region "DB Connection Management"

#Region " Transactions "

#End Region

#End Region

End Class
