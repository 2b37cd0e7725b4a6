' Serves read-only lookups to the instrument tab: instrument functions, calibration procedures,
' calibration points, check lists, measurement units, free fields and a settings snapshot. The
' constructor builds a set of database I/O helpers from the session's connection string and passes
' the shared ones (quantity, calibrator, instrument, device, procedure, position) into those that
' depend on them. Most lookups use one private OleDb connection: each method opens it only if it
' is closed and closes it in Finally only if it opened it. Nested calls, such as GetProcedure
' calling GetInstrumentFunction, therefore reuse the connection the outer call opened. Point,
' check-list, joint and transfer-function reads go through the session's own connection and
' transaction instead.
Imports ValleRo
Imports ValtaRa
Imports ElreTix
Imports PrivoTia
Imports TalbedexAppObjects
Imports WelmeRex
Imports WelmeRexExt
Imports FensaVik
Imports BxLibCS
Imports System.Data.OleDb
Imports ElreTix.cSqlQueryStringsExt
Imports ElreTix.cSqlQueryStrings
Imports AldeNex
Imports ICallback = DordaLixInterface.ICallback
Imports System.Windows.Forms


''' <summary>
''' The purpose of this class is to provide various services
''' to the instrument UI. It avoids exposing the DAL
''' </summary>
''' <remarks>
'''    This class is meant to provide services to the instrument tab
'''    Therefore, as much as possible of the functions here should solely
'''    navigate among data and are not meant to save data apart from adding and removing
'''    calibrators from the work area
'''
'''    Note that all the functionality that is meant to be shared by the instrument UI and the
'''    automated steps, should be exposed in the IDataService (DAL) layer
'''
'''    Also warnings and errors should never be tested here. This class is not meant to be a
'''    part of the UI but acts solely as a provider of data. The decision to display warnings
'''    or getting error exceptions rather resides in the UI or in the InstrumentServicesByUser
'''    class, that acts as a service to the UI in connection to user logon.
''' </remarks>
Partial Public Class InstrumentServices
    Inherits MarshalByRefObject
    Implements DordaLixInterface.ICallback, IDisposable, IInstrumentServices
    'do not implement ICalibratorListClient's methods here. Instead let the clients
    'implement them directly


#Region " Class-level declarations "
    ''' <summary>
    ''' Database I/O helpers, each created once in the constructor and read-only afterwards. Several
    ''' are passed into the constructors of others, so those helpers share one instance rather than
    ''' each making its own.
    ''' </summary>
    Private ReadOnly dbioDeviceExt As DbIODeviceExt
    Private ReadOnly dbioDevice As DbIODevice
    Private ReadOnly dbioInstrumentExt As DbIOInstrumentExt
    Private ReadOnly dbioInstrument As DbIOInstrument
    Private ReadOnly dbioCalProcedureExt As DbIOCalProcedureExt
    Private ReadOnly dbioCalProcedure As DbIOCalProcedure
    Private ReadOnly dbIOCalibrator As DbIOCalibrator
    Private ReadOnly dbioResultExt As DbIOResultExt
    Private ReadOnly dbioResult As DbIOResult
    Private ReadOnly dbioQuantity As DbIOQuantity
    Private ReadOnly dbioCalPoint As DbIOCalProcedure
    Private ReadOnly dbIOPositionExt As DbIOPositionExt
    Private ReadOnly dbIOPosition As DbIOPosition
    Private ReadOnly dbIOPlant As DbIOPlant
    Private ReadOnly dbIOPerson As DbIOPerson
    Private ReadOnly dbIOGeneral As DbIOGeneral

    ''' <summary>
    ''' make the separateDbConnection OleDbConnection object that only
    ''' shall be used for the selection functions that do not have a
    ''' common datatype.  These functions might otherwise destroy the
    '''commited data if a rollback is made
    ''' </summary>
    ''' <remarks></remarks>
    Private separateDbConnection As OleDbConnection

    ''' <summary>
    ''' Set by SetCalibList to the list the caller supplies.
    ''' </summary>
    Private _caliblist As CalibratorList
    ''' <summary>
    ''' Reset to Nothing by ClearCalibratorList; SetCalibList writes _caliblist, not this field.
    ''' </summary>
    Private calibratorList As CalibratorList

    Private _avgCalList As CalibratorList = Nothing

    Private disposed As Boolean = False
#End Region


#Region " Constructor "
    ''' <summary>
    ''' The session is cast both to DataAware.DataAwareSession and to Session, so it must be usable
    ''' as both types or CType throws InvalidCastException. The helpers are built in dependency
    ''' order: quantity first, then calibrator, then instrument, device and general, and only then
    ''' the procedure and result helpers that take them as arguments.
    ''' </summary>
    Public Sub New(ByVal session As IDataConnection)

        _session = CType(session, DataAware.DataAwareSession)

        ' One connection string feeds the private connection, the tag generator, the quantity
        ' helper and the result helper, so all of them reach the same database.
        Dim connectionString As String = CType(session, Session).GetConnectionString

        ' The connection is created closed; each lookup opens it on demand and closes it again if
        ' it was the one that opened it.
        separateDbConnection = New OleDbConnection(connectionString)

        ' Only this object's GenerateNextTag method is used, handed to DbIOResult as a delegate
        ' below.
        Dim dbhObjectTag As New DbhObjectTag(ObjectTag.Types.Result, connectionString)

        dbioQuantity = New DbIOQuantity(connectionString)
        dbioDeviceExt = New DbIODeviceExt
        dbioDevice = New DbIODevice
        ' DbIOCalibrator and DbIOInstrument receive the dbioQuantity built above; changing this
        ' order would pass Nothing into their constructors.
        dbIOCalibrator = New DbIOCalibrator(dbioQuantity)
        dbioInstrument = New DbIOInstrument(dbioQuantity, dbIOCalibrator, dbioDevice)
        dbioInstrumentExt = New DbIOInstrumentExt
        dbioCalProcedureExt = New DbIOCalProcedureExt
        dbIOGeneral = New DbIOGeneral


        ' Needs the instrument, calibrator, quantity and general helpers, so it must come after
        ' all four are assigned.
        dbioCalProcedure = New DbIOCalProcedure(dbioInstrument, dbIOCalibrator, dbioQuantity, dbIOGeneral)


        ' The procedure helper is given the words for switch states from the session's UI texts
        ' under the keys "SwitchClose" and "SwitchOpen", so they are fixed once per instance.
        dbioCalProcedure.SwitchClose = CType(session, DataAware.DataAwareSession).UIText.GetuniversalText("SwitchClose", "Closes")
        dbioCalProcedure.SwitchOpen = CType(session, DataAware.DataAwareSession).UIText.GetuniversalText("SwitchOpen", "Opens")
        dbIOPositionExt = New DbIOPositionExt
        dbIOPosition = New DbIOPosition
        ' The AddressOf on the session's AppSettings binds the delegate to the AppSettings object
        ' present at construction. The tag generator's method is bound the same way, so the result
        ' helper can request new tags without holding the generator.
        dbioResult = New DbIOResult(dbioInstrument, dbioCalProcedure, dbIOCalibrator, dbIOPosition, dbioDevice,
                                    connectionString, AddressOf CType(session, DataAware.DataAwareSession).AppSettings.GetMobileSecurityPlus, AddressOf dbhObjectTag.GenerateNextTag)
        dbioResultExt = New DbIOResultExt
        dbIOPlant = New DbIOPlant
        dbIOPerson = New DbIOPerson


    End Sub


#End Region


#Region " Properties "


#End Region

#Region " Public Methods "

#Region " IInstrumentServices "

    ''' <summary>
    ''' Gets a list of InstrumentFunction objects corresponding a array (to be more exact
    ''' a arraylist) of function codes
    ''' </summary>
    ''' <param name="funcCodeArray">array of function codes</param>
    ''' <returns>list of InstrumentFunctions</returns>
    ''' <remarks></remarks>
    Public Function GetInstrumentFunctionList(ByVal funcCodeArray() As Integer) As InstruFunsList _
                    Implements IInstrumentServices.GetInstrumentFunctionList

        ' Records whether this call opened the shared connection. Finally closes only in that
        ' case, so a caller that already had it open keeps it open.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            ' Assigning to the function name sets the return value; the loop below then works on
            ' that same list.
            GetInstrumentFunctionList = dbioInstrumentExt.GetInstruFuncList(funcCodeArray, separateDbConnection)

            ' Built once and assigned to every function in the list, so all entries reference one
            ' AppSettings object.
            Dim appSettings As ValtaRa.AppSettings = Me.GetAppSettings()

            For Each instruFunc As InstrumentFunction In GetInstrumentFunctionList
                instruFunc.AppSettings = appSettings
            Next

        Finally
            ' Runs even when the query throws, so a connection opened here is never left open by
            ' this method.
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the instrument function with the data needed for the calibration work. 
    '''             Also calibration results
    ''' </summary>
    ''' <param name="funcCode">Function code</param>
    ''' <returns>WPelbeRia</returns>
    ''' <remarks></remarks>
    Public Function GetInstrumentFunction(ByVal funcCode As Integer, ByVal bIncludePlantPath As Boolean) As InstrumentFunction _
        Implements IInstrumentServices.GetInstrumentFunction

        ' Same open-if-closed pattern as GetInstrumentFunctionList. Nested callers such as
        ' GetProcedure rely on it not closing a connection they opened.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            ' The plant separator is read from settings only when the plant path is requested; the
            ' flag itself is also passed on to the position loader.
            Dim pathSep As String = ""
            If bIncludePlantPath Then pathSep = CStr(_session.AppSettings.GeneralSettings.PlantSeparator)

            ' The function is built as a PelbeRia so the loaders below can fill
            ' it. It is converted back to a plain InstrumentFunction before it is returned.
            GetInstrumentFunction = New PelbeRia(funcCode)

            ' The three loaders run in order (function data, then position, then device) on the
            ' private connection with no transaction, each filling the same object.
            dbioInstrumentExt.GetFunctionData(GetInstrumentFunction, separateDbConnection, Nothing)
            dbIOPositionExt.GetPositionData(GetInstrumentFunction, CChar(pathSep), separateDbConnection, Nothing, bIncludePlantPath)
            dbioDeviceExt.GetDeviceData(GetInstrumentFunction, separateDbConnection, Nothing)

            If GetInstrumentFunction IsNot Nothing Then
                GetInstrumentFunction.AppSettings = GetAppSettings()
            End If

            ' DirectCast requires that the object still be a PelbeRia after the
            ' three loaders have run. If it is not, this line throws InvalidCastException.
            GetInstrumentFunction = DirectCast(GetInstrumentFunction, PelbeRia).ConvertAsInstrumentFunction

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the instrument function with the data needed for the calibration work. 
    '''             Also calibration results
    ''' </summary>
    ''' <param name="funcCode">Function code</param>
    ''' <returns>WPelbeRia</returns>
    ''' <remarks></remarks>
    Public Function GetInstrumentFunction(ByVal funcCode As Integer, ByVal bIncludePlantPath As Boolean, _
                                          ByVal notActive As Boolean) As InstrumentFunction Implements IInstrumentServices.GetInstrumentFunction


        ' Differs from the two-argument overload only in calling GetFunctionData with False and
        ' the notActive flag, so inactive functions can be loaded when requested.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            Dim pathSep As String = ""
            If bIncludePlantPath Then pathSep = CStr(_session.AppSettings.GeneralSettings.PlantSeparator)

            GetInstrumentFunction = New PelbeRia(funcCode)

            ' The notActive flag given by the caller reaches the function loader here; the
            ' position and device loaders below take the same arguments as in the other overload.
            dbioInstrumentExt.GetFunctionData(GetInstrumentFunction, False, notActive, separateDbConnection, Nothing)
            dbIOPositionExt.GetPositionData(GetInstrumentFunction, CChar(pathSep), separateDbConnection, Nothing, bIncludePlantPath)
            dbioDeviceExt.GetDeviceData(GetInstrumentFunction, separateDbConnection, Nothing)

            If GetInstrumentFunction IsNot Nothing Then
                GetInstrumentFunction.AppSettings = GetAppSettings()
            End If

            ' The conversion returns a plain InstrumentFunction. DirectCast requires that the
            ' loaders left a PelbeRia in place.
            GetInstrumentFunction = DirectCast(GetInstrumentFunction, PelbeRia).ConvertAsInstrumentFunction

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Creates a new AppSettings, populates its needed fields and returns it
    ''' </summary>
    ''' <returns>a AppSettings object</returns>
    ''' <remarks></remarks>
    Public Function GetAppSettings() As ValtaRa.AppSettings Implements IInstrumentServices.GetAppSettings

        ' A new object is built on every call and its properties are set from the session's
        ' current settings. Each caller gets its own snapshot, and later changes to the session
        ' settings are not reflected in a snapshot already returned.
        Dim params As New ValtaRa.AppSettings()

        params.AllowSaveAsBoth = _session.AppSettings.Calibration.AllowSaveAsBoth
        params.CertGeneration = _session.AppSettings.CertGeneration.GenCert
        params.CalibratorSortOrder = _session.AppSettings.Calibration.CalibratorSortOrder
        params.CalibratorReferenceRequired = _session.AppSettings.Calibration.CalibratorReferenceRequired
        params.FormatAccordingTodValue = _session.AppSettings.Calibration.FormatAccordingTodValues
        params.ErrorGraphScaling = _session.AppSettings.Calibration.ErrorGraphScaling
        params.AutomaticGraphScaling = _session.AppSettings.Calibration.AutomaticGraphScaling
        params.IdLenghtHandling = _session.AppSettings.Calibration.IdLenghtHandling
        params.SwitchPosAndFunc = _session.AppSettings.Calibration.SwitchPosAndFunc
        params.PlantSeparator = _session.AppSettings.GeneralSettings.PlantSeparator
        params.IncludePlantPath = _session.AppSettings.Calibration.IncludePlantPath
        ' True only when the overdue setting equals CalibratorOverdueWarning.YES; any other value
        ' gives False.
        params.WarnIfCalibratorOverDue = (_session.AppSettings.Calibration.CalibratorOverdue = Constants.CalibratorOverdueWarning.YES)
        ' Needs both the general setting and the licensed module option. AndAlso skips
        ' GetSAMModuleOptions when the setting is off.
        params.EnhancedWorkOrderHandlingEnabled = _session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling _
                                                  AndAlso _session.GetSAMModuleOptions().OptionWorkOrderHandling
        ' Here the module option comes first, so GetSAMModuleOptions is called every time and the
        ' general setting is read only when the option is on.
        params.MobileSecurityPlusEnabled = _session.GetSAMModuleOptions().OptionMobileSecurityPlus AndAlso _
                                           _session.AppSettings.GeneralSettings.MobileSecurityPlus
        params.DenyPointSkipping = _session.AppSettings.Calibration.DenyPointSkipping
        params.RequireAbnormalPointNote = _session.AppSettings.Calibration.RequireAbnormalPointNote
        params.ShowUtcOffset = _session.AppSettings.GeneralSettings.ShowUTCOffset
        Return params

    End Function

    ''' <summary>
    ''' Reports the inactive state for a function code by delegating to the procedure helper on the
    ''' private connection. Finally still runs after the Return, so the connection is closed if this
    ''' call opened it.
    ''' </summary>
    Public Function IsPosDevNotActive(ByVal funcCode As Integer) As Boolean _
                        Implements IInstrumentServices.IsPosDevNotActive
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            Return dbioCalProcedure.IsPosDevNotActive(funcCode, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the calibration procedure with the data needed for the calibration work
    ''' </summary>
    ''' <param name="funcCode">Function code</param>
    ''' <returns>WBXCalProcedure</returns>
    ''' <remarks></remarks>
    Public Function GetProcedure(ByVal funcCode As Integer, ByVal bIncludePlantPath As Boolean) As CalnProcedure _
                Implements IInstrumentServices.GetProcedure
        ' Loads the function first and then its procedure, with the not-active flag fixed to
        ' False.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            ' GetInstrumentFunction runs while this method holds the connection open, so its own
            ' Finally leaves the connection open. The False argument loads the procedure under the
            ' default active state.
            GetProcedure = dbioCalProcedureExt.GetProcedureData(GetInstrumentFunction(funcCode, bIncludePlantPath), False, separateDbConnection, Nothing)

            ' Each Aldero procedure type is converted to its plain counterpart using its
            ' InstruFunction, DbCode and Name. Xmtr and Scale also carry Scalability across.
            ' Any other type is returned unchanged.
            If TypeOf GetProcedure Is BxCalnProcedureXmtr Then
                ' Scalability is read through CType to CalnProcedureXmtr before conversion, so the
                ' loaded object must also be usable as that type for the value to carry over.
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureXmtr).ConvertAsCalnProcedureXmtr(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureXmtr).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureSwitch Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureSwitch).ConvertAsCalnProcedureSwitch(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureScale Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureScale).ConvertAsCalnProcedureScale(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureScale).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureCheckList Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureCheckList).ConvertAsCalnProcedureCheckList(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            End If

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the calibration procedure with the data needed for the calibration work
    ''' </summary>
    ''' <param name="funcCode">Function code</param>
    ''' <returns>WBXCalProcedure</returns>
    Public Function GetProcedure(ByVal funcCode As Integer, ByVal bIncludePlantPath As Boolean, ByVal notActive As Boolean) As CalnProcedure Implements IInstrumentServices.GetProcedure

        ' Same as the two-argument overload, except that notActive reaches both the function
        ' loader and the procedure loader.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            ' The same notActive flag goes to GetInstrumentFunction and to GetProcedureData, so
            ' function and procedure are read under one setting.
            GetProcedure = dbioCalProcedureExt.GetProcedureData(GetInstrumentFunction(funcCode, bIncludePlantPath, notActive), notActive, separateDbConnection, Nothing)

            ' Same four-way conversion as the two-argument overload; Scalability is passed only
            ' for the Xmtr and Scale types.
            If TypeOf GetProcedure Is BxCalnProcedureXmtr Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureXmtr).ConvertAsCalnProcedureXmtr(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureXmtr).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureSwitch Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureSwitch).ConvertAsCalnProcedureSwitch(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureScale Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureScale).ConvertAsCalnProcedureScale(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureScale).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureCheckList Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureCheckList).ConvertAsCalnProcedureCheckList(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            End If

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the calibration procedure with the data needed for the calibration work
    ''' </summary>
    ''' <param name="posID">Position ID</param>
    ''' <param name="devID">Device ID</param>
    ''' <param name="channelNumber">The opened channel (can be 0 in most cases)</param>
    ''' <param name="bIncludePlantPath">if the plant path shall be included</param>
    ''' <returns>WBXCalProcedure</returns>
    Public Function GetProcedure(ByVal posID As String, ByVal devID As String, ByVal channelNumber As Integer, _
                                 ByVal bIncludePlantPath As Boolean) As CalnProcedure Implements IInstrumentServices.GetProcedure
        ' Finds the function linked to a position and device pair on a channel, then loads it like
        ' the notActive overload. The inactive state is looked up here instead of being supplied
        ' by the caller.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            Dim jointBxInfo As JointInfo
            ' The joint lookup uses the session's connection and transaction, not the private
            ' connection, so it sees data the session has written but not yet committed.
            jointBxInfo = dbioInstrument.GetJointInfo(devID, posID, channelNumber, _session.DbConnection, _session.DbTransaction)

            ' When no joint is found the method returns Nothing; Finally still closes the private
            ' connection if it was opened above.
            If jointBxInfo Is Nothing Then Return Nothing
            Dim funcCode As Integer

            ' The position's function code wins unless it is zero. For example, PosFuncCode 0 with
            ' DevFuncCode 17 gives 17, while PosFuncCode 5 gives 5 whatever the device code is.
            If jointBxInfo.PosFuncCode = 0 Then
                funcCode = jointBxInfo.DevFuncCode
            Else : funcCode = jointBxInfo.PosFuncCode
            End If


            ' The not-active state is read on separateDbConnection, and the same flag goes
            ' both to GetInstrumentFunction and to GetProcedureData. That keeps the function
            ' and its procedure loaded under one setting.
            Dim notActive As Boolean = dbioCalProcedure.IsPosDevNotActive(funcCode, separateDbConnection)
            GetProcedure = dbioCalProcedureExt.GetProcedureData(GetInstrumentFunction(funcCode, bIncludePlantPath, _
                            notActive), _
                            notActive, separateDbConnection, Nothing)

            ' Same conversion as in the other overloads. Only the four listed Aldero types
            ' are replaced.
            If TypeOf GetProcedure Is BxCalnProcedureXmtr Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureXmtr).ConvertAsCalnProcedureXmtr(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureXmtr).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureSwitch Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureSwitch).ConvertAsCalnProcedureSwitch(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureScale Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureScale).ConvertAsCalnProcedureScale(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name, _
                                                            CType(GetProcedure, CalnProcedureScale).Scalability)
            ElseIf TypeOf GetProcedure Is BxCalnProcedureCheckList Then
                GetProcedure = DirectCast(GetProcedure, BxCalnProcedureCheckList).ConvertAsCalnProcedureCheckList(GetProcedure.InstruFunction, _
                                                            GetProcedure.DbCode, _
                                                            GetProcedure.Name)
            End If

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the procedures for a list of functions with the not-active flag fixed to False, on the
    ''' private connection.
    ''' </summary>
    Public Function GetProcedureList(ByVal instruFunList As InstruFunsList) As CalnProcsList Implements IInstrumentServices.GetProcedureList

        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetProcedureList = dbioCalProcedureExt.GetProcedureList(instruFunList, False, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the configured number of additional uncertainty decimals, so the returned result is
    ''' formatted with the session's current setting.
    ''' </summary>
    Public Function GetLastCalnRepeatResult(ByVal instruFunc As InstrumentFunction, ByVal repeatType As Constants.RepeatTypes) As CalnRepeatResult Implements IInstrumentServices.GetLastCalnRepeatResult

        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetLastCalnRepeatResult = dbioResultExt.GetLastCalnRepeatResult(instruFunc, repeatType, _session.AppSettings.Calibration.AdditionalUncertaintyDecimals, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as GetProcedureList but keyed directly by function codes, again with not-active fixed
    ''' to False.
    ''' </summary>
    Public Function GetProcedureListByFuncCodes(ByVal funcCodeArray() As Integer) As CalnProcsList Implements IInstrumentServices.GetProcedureListByFuncCodes

        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetProcedureListByFuncCodes = dbioCalProcedureExt.GetProcedureListByFuncCodes(funcCodeArray, False, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the calibration points in a CalPoints object
    ''' </summary>
    ''' <param name="procCode">Procedure code</param>
    ''' <param name="pointsFixed">Tells if fixed or variable points are sought</param>
    ''' <returns>the calibration points</returns>
    Public Function GetCalPointsListByProcCode(ByVal procCode As Integer, ByVal pointsFixed As Boolean, _
                                               ByVal repeatType As Constants.RepeatTypes) As CalnPointsList _
                                               Implements IInstrumentServices.GetCalPointsListByProcCode


        ' Reads through the session's connection and transaction instead of the private
        ' connection, so points written in the current session transaction are visible here.
        Return dbioCalProcedure.GetCalPointsListByProcCode(procCode, pointsFixed, repeatType, _session.DbConnection, _
                                                           _session.DbTransaction)

    End Function

    ''' <summary>
    ''' Gets list of check list groups
    ''' </summary>
    ''' <param name="procCode">Procedure code</param>
    ''' <returns>list of check list groups</returns>
    Public Function GetCheckListGroupsByProcCode(ByVal procCode As Integer) As List(Of CheckListGroup) _
                                               Implements IInstrumentServices.GetCheckListGroupsByProcCode


        ' Also uses the session's connection and transaction, for the same reason as the point
        ' lookup.
        Return dbioCalProcedure.GetCheckListGroupByProcCode(procCode, _session.DbConnection, _
                                                            _session.DbTransaction)

    End Function


    ''' <summary>
    ''' Reads the source procedure's points inside the session transaction and passes the whole list
    ''' to SaveCalPoints for the target procedure with the same repeat type. Nothing is filtered or
    ''' changed between the read and the save.
    ''' </summary>
    Public Sub CopyCalPointsListByProcCode(ByVal fromProcCode As Integer, ByVal pointsFixed As Boolean, _
                                           ByVal toProcCode As Integer, ByVal repeatType As Constants.RepeatTypes) Implements IInstrumentServices.CopyCalPointsListByProcCode

        Dim calPoints As CalnPointsList

        calPoints = dbioCalProcedure.GetCalPointsListByProcCode(fromProcCode, pointsFixed, repeatType, _session.DbConnection, _session.DbTransaction)
        SaveCalPoints(toProcCode, calPoints, repeatType)
    End Sub

    ''' <summary>
    ''' Copies check-list groups the same way: read from the source procedure inside the session
    ''' transaction, then pass them unchanged to SaveCheckList for the target.
    ''' </summary>
    Public Sub CopyCheckListByProcCode(ByVal fromProcCode As Integer, ByVal toProcCode As Integer) _
                                               Implements IInstrumentServices.CopyCheckListByProcCode
        Dim ckls As List(Of CheckListGroup) = dbioCalProcedure.GetCheckListGroupByProcCode(fromProcCode, _session.DbConnection, _session.DbTransaction)
        SaveCheckList(toProcCode, ckls)
    End Sub

    ''' <summary>
    ''' Gets the measurement units in a list of measurement units for a given quantity
    ''' </summary>
    ''' <param name="quantity">Quantity</param>
    ''' <returns>list of measurement units</returns>
    Public Function GetMeasUnitsList(ByVal quantity As Constants.Quantities) As MeasUnitsList _
                    Implements IInstrumentServices.GetMeasUnitsList
        ' Units for one quantity, read on the private connection with the usual open-if-closed
        ' handling.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetMeasUnitsList = dbioQuantity.GetUnitList(quantity, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Get the unit data for a given unit code
    ''' </summary>
    ''' <param name="unitcode">code for the unit</param>
    ''' <returns>list of measurement units</returns>
    Public Function GetUnitData(ByVal unitcode As Integer) As MeasUnit Implements IInstrumentServices.GetUnitData
        ' Single unit lookup by code, on the private connection.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetUnitData = dbioQuantity.GetMeasUnitData(unitcode, separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Get the unit data all units
    ''' </summary>
    ''' <returns></returns>
    Public Function GetAllUnitData() As MeasUnitsList Implements IInstrumentServices.GetAllUnitData

        ' Reads every unit in one call rather than per quantity.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If

            GetAllUnitData = dbioQuantity.GetAllMeasUnitData(separateDbConnection)

        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function


    ''' <summary>
    ''' The optional DataSet is passed through unchanged to the instrument helper; when omitted it
    ''' is Nothing.
    ''' </summary>
    Public Function IsFreeFieldVisible(ByVal table As String, ByVal [field] As String, _
                                  Optional ByVal ds As DataSet = Nothing) As Boolean Implements IInstrumentServices.IsFreeFieldVisible
        Dim bOpenedConnection As Boolean
        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If
            Return dbioInstrument.IsFreeFieldVisible(table, field, separateDbConnection, ds)
        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns all free fields
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Called from UI for formatting free fields</remarks>
    Public Function GetAllFreeFields() As DataSet Implements IInstrumentServices.GetAllFreeFields
        ' Returns the free-field definitions as a DataSet from the private connection.
        Dim bOpenedConnection As Boolean

        Try
            If separateDbConnection.State = ConnectionState.Closed Then
                bOpenedConnection = True
                separateDbConnection.Open()
            End If
            Return dbioInstrument.getAllFreeFields(separateDbConnection)
        Finally
            If bOpenedConnection Then
                separateDbConnection.Close()
                bOpenedConnection = False
            End If
        End Try

    End Function


    ''' <summary>
    ''' Checks if it is permitted to save a switch point working area point because of a valid default transfer
    '''             function for the function code
    ''' </summary>
    ''' <param name="funcCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsTransferFunctionValid(ByVal funcCode As Integer) As Boolean Implements IInstrumentServices.IsTransferFunctionValid
        ' Fetches the function core through the session and checks it with True as the first
        ' argument. Any exception from either call, including a missing function, yields False
        ' instead of propagating.
        Try
            IsTransferFunctionValid = _session.DbhCalProcedure.IsTransferFunctionValid(True, funcCode, _session.DbhFunction.GetFunctionCore(funcCode))
        Catch
            IsTransferFunctionValid = False
        End Try
    End Function

    Public Function SaveEventResult(ByVal eventResult As EventResult, ByVal addInstr As Boolean, ByVal manEntry As Boolean, _
                        ByVal bIncludePlantPath As Boolean, ByVal MC5Family As Boolean, ByVal UpdateInstrument As Integer, ByVal MissingReferenceIsOK As Boolean) As EventInfo Implements IInstrumentServices.SaveEventResult

        ' This overload passes SaveSources.Undefined as the save source. All other arguments are
        ' forwarded unchanged.
        Return SaveEventResult(eventResult, addInstr, manEntry, bIncludePlantPath, MC5Family, Constants.SaveSources.Undefined, UpdateInstrument, MissingReferenceIsOK)


    End Function
#End Region


    ''' <summary>
    ''' Keeps the given list in _caliblist for later use by this instance.
    ''' </summary>
    Public Sub SetCalibList(ByVal calibList As CalibratorList) Implements IInstrumentServices.SetCalibList
        _caliblist = calibList
    End Sub


    ''' <summary>
    ''' Only calibratorList is reset; _caliblist and _avgCalList keep their values.
    ''' </summary>
    Public Sub ClearCalibratorList() Implements IInstrumentServices.ClearCalibratorList
        calibratorList = Nothing
    End Sub

    ''' <summary>
    ''' Reads the session setting directly on each call, unlike GetAppSettings, which returns a
    ''' snapshot.
    ''' </summary>
    Public Function IncludePlantPath() As Boolean Implements IInstrumentServices.IncludePlantPath
        Return _session.AppSettings.Calibration.IncludePlantPath
    End Function

    ''' <summary>
    ''' Gets the sensor type list from the session and, when it has entries, their Callendar–Van
    ''' Dusen data. An empty type list gives Nothing, not an empty ArrayList.
    ''' </summary>
    Public Function GetCTSensorList() As ArrayList _
            Implements IInstrumentServices.GetCTSensorList
        Dim slo() As RenleRo.ListObj = DbhFunction.GetSensorTypeList(False, False, False, True, _session, False)

        'GetAllSensorCallendarVanDusen
        If slo.Length > 0 Then
            Return DbhFunction.GetAllSensorCallendarVanDusen(slo, _session)
        End If

        Return Nothing
    End Function

    Public Function SyncCalibratorDataFromPDA() As Boolean _
    Implements IInstrumentServices.SyncCalibratorDataFromPDA

        ' Uses And, so both the permission check and the setting are always evaluated. The result
        ' is True only when the user may receive from a calibrator and the update-from-PDA setting
        ' is on.
        Return _session.ActionAllowed(CInt(ActionCodes.RECEIVE_FROM_CALIBRATOR)) _
            And _session.AppSettings.Calibration.UpdateCalibratorDataFromPDA

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Collects every distinct calibrator used by an event result, walking each repeat and each of
    ''' its result points. The function's type decides where IDs are read: switch points give set
    ''' and reset calibrators, scale points give input calibrators, and all other points give
    ''' transmitter input calibrators, input modules and output calibrators. Duplicates are dropped
    ''' using CalibratorID.Equals. For example, a switch with two points that both use calibrator A
    ''' on set and B on reset returns [A, B].
    ''' </summary>
    Private Function getUsedCalibratorListIDs(ByVal eventResult As EventResult) As List(Of CalibratorID)
        Dim calibratorListIDs As New List(Of CalibratorID)

        Dim repeat As Integer
        Dim resPoint As Integer

        For repeat = 0 To eventResult.Repeats.Count - 1
            For resPoint = 0 To eventResult.Repeats(repeat).ResultPoints.Count - 1
                ' The cast is chosen by the function's IsSwitch and IsScale flags, not by the
                ' point's own type, so a point of another type for that function would throw
                ' InvalidCastException.
                If eventResult.InstruFunction.IsSwitch Then
                    Dim setPCalID As CalibratorID
                    Dim resetPCalID As CalibratorID

                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).SetPoint.CalibratorID IsNot Nothing _
                        AndAlso DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).SetPoint.CalibratorID.Count > 0 Then
                        For Each setPCalID In DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).SetPoint.CalibratorID
                            calibratorListIDs = addCalibratorToList(setPCalID, calibratorListIDs)
                        Next
                    End If
                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).ResetPoint.CalibratorID IsNot Nothing _
                        AndAlso DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).ResetPoint.CalibratorID.Count > 0 Then
                        For Each resetPCalID In DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointSwitch).ResetPoint.CalibratorID
                            calibratorListIDs = addCalibratorToList(resetPCalID, calibratorListIDs)
                        Next
                    End If

                ElseIf eventResult.InstruFunction.IsScale Then
                    ' Only Nothing is checked here; an empty list just makes the loop run zero
                    ' times.
                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointScale).InputVar.CalibratorID IsNot Nothing Then

                        For i As Integer = 0 To DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointScale).InputVar.CalibratorID.Count - 1
                            calibratorListIDs = addCalibratorToList(DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointScale).InputVar.CalibratorID(i), calibratorListIDs)
                        Next

                    End If
                Else
                    Dim inputCalID As CalibratorID
                    Dim outputCalID As CalibratorID
                    Dim moduleID As ModuleID

                    ' Input calibrators are added before modules and output calibrators, so the
                    ' returned list follows that order for each point.
                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.CalibratorID IsNot Nothing _
                        AndAlso DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.CalibratorID.Count > 0 Then
                        For Each inputCalID In DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.CalibratorID
                            calibratorListIDs = addCalibratorToList(inputCalID, calibratorListIDs)
                        Next
                    End If

                    ' XMTR can have module input as well
                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.ModuleID IsNot Nothing _
                       AndAlso DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.ModuleID.Count > 0 Then
                        For Each moduleID In DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).InputVar.ModuleID
                            calibratorListIDs = AddModAsCalibratorToList(moduleID, calibratorListIDs)
                        Next
                    End If

                    If DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).OutputVar.CalibratorID IsNot Nothing _
                        AndAlso DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).OutputVar.CalibratorID.Count > 0 Then
                        For Each outputCalID In DirectCast(eventResult.Repeats(repeat).ResultPoints(resPoint), ResultPointXmtr).OutputVar.CalibratorID
                            calibratorListIDs = addCalibratorToList(outputCalID, calibratorListIDs)
                        Next
                    End If

                End If
            Next
        Next

        Return calibratorListIDs
    End Function


    ''' <summary>
    ''' Adds calID when no equal ID is already in the list and returns the same list object. Before
    ''' comparing, the manufacturer is replaced in place on calID through AdaptManufacturer within
    ''' the session transaction, so the comparison and the stored ID both use the adapted name. The
    ''' scan checks every entry without stopping early.
    ''' </summary>
    Private Function addCalibratorToList(ByVal calID As CalibratorID, ByVal CalibratorListIDs As List(Of CalibratorID)) As List(Of CalibratorID)
        Dim iTmp As Integer = 0
        Dim count As Integer = 0
        Dim calFound As Boolean = False

        ' And evaluates both conditions; when both are set, the adapted manufacturer is written
        ' back into the caller's CalibratorID object.
        If CalibratorListIDs IsNot Nothing And calID IsNot Nothing Then
            calID.Manufacturer = dbIOCalibrator.AdaptManufacturer(calID.Manufacturer, _session.DbConnection, _session.DbTransaction)
            count = CalibratorListIDs.Count - 1
            For iTmp = 0 To count
                If calID.Equals(CalibratorListIDs(iTmp)) Then
                    calFound = True
                End If
            Next
        Else
            count = 0
        End If

        ' calFound stays False when no equal ID was found, so a new ID is appended at the end of
        ' the list.
        If Not calFound Then
            If calID IsNot Nothing Then CalibratorListIDs.Add(calID)
        End If

        Return CalibratorListIDs
    End Function

    ''' <summary>
    ''' Turns a module into a CalibratorID carrying its model, serial number and manufacturer, and
    ''' adds it when no equal ID is present. Unlike addCalibratorToList, the manufacturer is copied
    ''' as is, without AdaptManufacturer.
    ''' </summary>
    Private Function AddModAsCalibratorToList(ByVal ModID As ModuleID, ByVal CalibratorListIDs As List(Of CalibratorID)) As List(Of CalibratorID)
        Dim iTmp As Integer = 0
        Dim count As Integer = 0
        Dim calFound As Boolean = False
        Dim calID As New CalibratorID()

        If CalibratorListIDs IsNot Nothing And ModID IsNot Nothing Then
            ' Only modules whose model the result helper reports as a reference model controller
            ' are considered; any other module returns the list unchanged.
            If dbioResult.IsReferenceModelController(ModID.ModelID) Then
                count = CalibratorListIDs.Count - 1
                calID.ModelID = ModID.ModelID
                calID.SerialNumber = ModID.SerialNumber
                calID.Manufacturer = ModID.Manufacturer
                ' Uses the same equality check as addCalibratorToList, so a module and a
                ' calibrator with equal model, serial and manufacturer count as one entry.
                For iTmp = 0 To count
                    If calID.Equals(CalibratorListIDs(iTmp)) Then
                        calFound = True
                    End If
                Next
            Else
                Return CalibratorListIDs
            End If
        Else
            count = 0
        End If

        If Not calFound Then
            If calID IsNot Nothing Then CalibratorListIDs.Add(calID)
        End If

        Return CalibratorListIDs
    End Function

#End Region


End Class
