/*
 * Connects to calibrators attached to a remote destination client through an asynchronous consumer
 * client. It lists a destination's calibrators, filtered by option flags, then reserves the chosen
 * device to send instrument procedures, receive results, move gzip-compressed files and delete
 * instruments. Callers set SelectedDevice from the list, and most device operations begin with
 * MakeSureConnectionIsOpen, which reserves the device and marks its communication active.
 * CloseConnection marks it inactive and releases it. Every remote call gets a fresh timeout token
 * from GetCancellationToken, and each token source is kept so Dispose can cancel the outstanding
 * ones. Shared state between calls includes the secret, the selected device, the isCanceled flag
 * and whether database info has been pushed on the current connection.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using ValtaRa;

using Vellelia.CWSI.Clients.Consumer;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface;
using DordaLixInterface;
using CommonInterface = DordaLixInterface;

using System.Security.Authentication;
using System.Threading.Tasks;
using SelsaRel;
using VeltaRia;
using System.IO;
using System.Windows.Forms;
using System.IO.Compression;
using TalbedexLang;


namespace TeldaBex
{
    public class CWSI : IDisposable
    {
        /// <summary>
        /// Created from the configuration in the constructor and used for every remote call.
        /// Dispose(bool) disposes it after closing the connection.
        /// </summary>
        IConsumerClientAsync _consumerClient;
        /// <summary>
        /// Supplies the current user, application settings and procedures, and records which
        /// instruments have been downloaded to which calibrator.
        /// </summary>
        ValleRo.IInstrumentServices _instrumentServices;
        /// <summary>
        /// Receives progress callbacks (start sending or receiving, a status per procedure, end of
        /// process) and shows every message box this class raises.
        /// </summary>
        ICommonInterfaceUser _commonInterfaceUser;
        /// <summary>
        /// Option flags read by SendProcedures to refuse scale and checklist procedures.
        /// GetCalibratorInfoListAsync uses the options passed to it instead.
        /// </summary>
        VeltaRia.TOptions _options;
        /// <summary>
        /// When not null, its Guid is written into each sent instrument and its info is pushed to
        /// devices reporting database support.
        /// </summary>
        ValtaRa.Database _database;

        /// <summary>
        /// Set by SetDatabaseInfo after the first push and cleared by CloseConnection, so database
        /// info is pushed at most once per open connection.
        /// </summary>
        bool _databaseInfoUpdated = false;

        /// <summary>
        /// Sent with every device-level request. GetClientInfo is the exception and takes its
        /// secret as an argument.
        /// </summary>
        private string _secret;
        /// <summary>
        /// Read on every call to GetCancellationToken, so changing it affects only later requests.
        /// Left at zero, each token source is created with a zero delay and times out at once.
        /// </summary>
        private int _timeoutInSeconds;

        /// <summary>
        /// Remembered by GetCalibratorInfoListAsync so that Dispose knows which destination to
        /// close.
        /// </summary>
        Guid _destinationId;

        /// <summary>
        /// Becomes true after a successful ConnectAsync, so later client-list requests skip
        /// connecting.
        /// </summary>
        private bool _cwsiClientConnected = false;

        /// <summary>
        /// No network activity happens here; the first ConnectAsync is made lazily by
        /// GetServerClientListAsync.
        /// </summary>
        public CWSI(Vellelia.CWSI.Domain.ClientApi.Interfaces.ICWSIClientConfiguration configuration, ValleRo.IInstrumentServices instrServices, ICommonInterfaceUser commonInterfaceUser, VeltaRia.TOptions options, ValtaRa.Database database)
        {
            _consumerClient = new ConsumerClient(configuration);
            _commonInterfaceUser = commonInterfaceUser;
            _instrumentServices = instrServices;
            _options = options;
            _database = database;
        }

        private bool _disposed = false;
        /// <summary>
        /// Setting the flag also suppresses finalization. Only the end of Dispose(bool) sets it,
        /// and the Disposed checks elsewhere turn later device operations into
        /// CommunicationException or no-ops.
        /// </summary>
        private bool Disposed
        {
            get
            {
                return _disposed;
            }
            set
            {
                _disposed = value;
                GC.SuppressFinalize(this);
            }
        }
        

        public void Dispose()
        {
            // Runs Dispose(true) on a thread-pool task and blocks the caller until that task
            // completes.
            Task.Run(() => { Dispose(true); }).Wait();
        }

        /// <summary>
        /// Closes the connection to the last listed destination, cancels every stored timeout token
        /// that is not yet cancelled, and then disposes the client. Errors while closing or
        /// cancelling are swallowed so that the client is still disposed. Disposed is set last, so
        /// CloseConnection still runs here, and a second call returns immediately.
        /// </summary>
        protected virtual async void Dispose(bool disposing)
        {
            if (Disposed)
            {
                return;
            }

            if (disposing)
            {
                try
                {
                    await CloseAndEndConnection(_destinationId);
                    foreach (System.Threading.CancellationTokenSource cancelToken in cancelTokenList)
                    {
                        if (!cancelToken.IsCancellationRequested)
                        {
                            cancelToken.Cancel();
                        }
                    }
                }
                catch (Exception) { }
                _consumerClient.Dispose();
            }
            Disposed = true;
        }

        public ICWSIClientConfiguration GetCWSIClientConfiguration()
        {
            return _consumerClient.Configuration;
        }

        /// <summary>
        /// Write-only. It must be set before device calls, since each of them passes the stored
        /// value.
        /// </summary>
        public String Secret
        {
            set { _secret = value; }
        }

        /// <summary>
        /// Write-only. The value is converted to milliseconds per request in GetCancellationToken.
        /// </summary>
        public int TimeoutInSeconds
        {
            set { _timeoutInSeconds = value; }
        }

        public ICWSIClientConnectionInfo GetCWSIClientConnectionInfo()
        {
            return _consumerClient.ConnectionInfo;
        }


        /// <summary>
        /// Uses the caller's secret rather than the stored one, passes no timeout token and returns
        /// only the payload of the response.
        /// </summary>
        public async Task<Vellelia.CWSI.Domain.ClientApi.Entities.ClientInfo> GetClientInfo(Guid destinationId, String sercret)
        {
                ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.ClientInfo> cwsiResponse = await _consumerClient.GetClientInfoAsync(destinationId, sercret);
                return cwsiResponse.DtoResult;
        }

        /// <summary>
        /// Connects once per instance and then asks the server for clients of calibrator type. A
        /// supervisor gets a null user filter; any other user is filtered to their own UserID. On a
        /// failed connect, the returned response carries the failing status with a null list, and
        /// the connected flag is cleared.
        /// </summary>
        public async Task<ICWSIResponse<ClientList>> GetServerClientListAsync()
        {
            Status connectStatus;
            if (!_cwsiClientConnected)
            {
                // The reconnect handler is attached before connecting, and again on every call
                // made while not yet connected.
                _consumerClient.NotifyReconnectEvent += ReConnectChanged;
                connectStatus = await _consumerClient.ConnectAsync(GetCancellationToken());
            }
            else
            {
                // A synthesized Ok status, so the response returned for an already connected
                // client also reports Ok.
                connectStatus = new Status();
                connectStatus.Code = HttpStatusCode.Ok;
            }
            if (_cwsiClientConnected || (connectStatus != null && connectStatus.Code == HttpStatusCode.Ok))
            {
                _cwsiClientConnected = true;
                ClientListRequest clientListRequest = new ClientListRequest();
                clientListRequest.ClientType = ClientType.Calibrator;
                // Example: a supervisor gets UserId null in the request, while a user with UserID
                // "u7" gets "u7".
                clientListRequest.UserId = _instrumentServices.GetCurrentUser().Supervisor ? null : _instrumentServices.GetCurrentUser().UserID;

                ClientList clientList = await _consumerClient.GetServerClientListAsync(clientListRequest,GetCancellationToken());
                return new CWSIResponse<ClientList>(connectStatus, clientList);
            }
            else
            {
                _cwsiClientConnected = false;
                return new CWSIResponse<ClientList>(connectStatus, await Task.FromResult<ClientList>(null));
            }
        }

        private void ReConnectChanged(object sender, ReconnectEventArgs e)
        {
        }

        /// <summary>
        /// Lists the calibrators registered at the destination without reserving any of them.
        /// Forbidden becomes AuthenticationException and NotFound becomes an empty array. Ok yields
        /// the filtered, adapted items. Any other status throws CommunicationException, using the
        /// server's ComStatus code when present and ErrorOpening otherwise.
        /// </summary>
        public async Task<CWSICalibratorListItem[]> GetCalibratorInfoListAsync(System.Guid destinationId, VeltaRia.TOptions options)
        {
            try
            {
                // Stored before any check, so Dispose can still close this destination even if the
                // call below throws.
                _destinationId = destinationId;

                if (_consumerClient == null || Disposed)
                {
                    throw new DordaLixInterface.CommunicationException(ComStatus.ErrorOpening);
                }

                // The options argument, not the _options field, drives the filters below.
                ICWSIResponse<CalibratorInfoCollection> calibratorList = await _consumerClient.GetCalibratorInfoListAsync(destinationId, _secret,  GetCancellationToken());


                // Handle the HTTP status codes:
                if (calibratorList.Status.Code == HttpStatusCode.Forbidden)
                {
                    throw new System.Security.Authentication.AuthenticationException();
                }
                else if (calibratorList.Status.Code == HttpStatusCode.NotFound)
                {
                    // The client has not registered any devices:
                    return await Task.FromResult<CWSICalibratorListItem[]>(new List<CWSICalibratorListItem>().ToArray());
                }
                else if (calibratorList.Status.Code == HttpStatusCode.Ok)
                {
                    List<CWSICalibratorListItem> calibrators = new List<CWSICalibratorListItem>();

                    ICalibratorAdapter adapter = CommonInterfaceAdapterFactory.GetCalibratorAdapter();
                    if (calibratorList.DtoResult != null)
                    {
                        foreach (CalibratorInfoCollectionItem item in calibratorList.DtoResult.Items)
                        {
                            // Devices that expose the Files interface are left out unless
                            // OptionPocketPcComm is on.
                            if (item.Interfaces != null && item.Interfaces.Files.HasValue && item.Interfaces.Files.Value && !options.OptionPocketPcComm)
                            {
                                continue;
                            }
                            // The vendor checks upper-case both manufacturer and model, so a
                            // vendor name in any letter case within either field counts as a
                            // match. A match is skipped when the corresponding option flag is off.
                            // An item matching several vendors must pass each flag.
                            if (item.Manufacturer.ToUpper().Contains("FLUKE") || item.Model.ToUpper().Contains("FLUKE"))
                            {
                                if (!options.OptionFlukeComm)
                                {
                                    continue;
                                }
                            }
                            if (item.Manufacturer.ToUpper().Contains("DRUCK") || item.Model.ToUpper().Contains("DRUCK"))
                            {
                                if (!options.OptionDruckComm)
                                {
                                    continue;
                                }
                            }
                            if (item.Manufacturer.ToUpper().Contains("OMEGA") || item.Model.ToUpper().Contains("OMEGA"))
                            {
                                if (!options.OptionOmegaComm)
                                {
                                    continue;
                                }
                            }
                            // Unlike the vendor checks, this compares the model exactly and
                            // case-sensitively.
                            if (item.Model == "bMobile 2" && !options.OptionbMobileCommunication)
                            {
                                continue;
                            }
                            // The adapter first turns the server item into a common-interface list
                            // item, whose fields are then copied into the list item type used
                            // here.
                            CalibratorListItem ciCalibratorListItem = adapter.Adapt(item);
                            CWSICalibratorListItem calibrItem = new CWSICalibratorListItem(ciCalibratorListItem.CommunicationID, ciCalibratorListItem.DriverPath, ciCalibratorListItem.CalManufacturer, ciCalibratorListItem.CalModel, ciCalibratorListItem.CalSerialNumber, ciCalibratorListItem.driver_clsid);
                            // Each capability flag is copied only when the server supplied a
                            // value, so a missing value leaves whatever the constructor set.
                            if (item.Interfaces != null && item.Interfaces.Fcintf.HasValue)
                            {
                                calibrItem.IsFcIntF = item.Interfaces.Fcintf.Value;
                            }
                            if (item.Interfaces != null && item.Interfaces.Files.HasValue)
                            {
                                calibrItem.IsPocketPc = item.Interfaces.Files.Value;
                            }
                            if (item.Interfaces != null && item.Interfaces.Serial.HasValue)
                            {
                                calibrItem.IsSerialDevice = item.Interfaces.Serial.Value;
                            }
                            if (item.Interfaces != null && item.Interfaces.Users.HasValue)
                            {
                                calibrItem.IsUserSupported = item.Interfaces.Users.Value;
                            }
                            if (item.Interfaces != null && item.Interfaces.References.HasValue)
                            {
                                calibrItem.IsReferencesSupported = item.Interfaces.References.Value;
                            }
                            // A case-sensitive substring test on the family name, independent of
                            // the model check above.
                            if (item.CalibratorFamily.Contains("bmobile"))
                            {
                                calibrItem.IsBmobile = true;
                            }
                            if (item.Interfaces != null && item.Interfaces.Database.HasValue)
                            {
                                calibrItem.IsDatabaseSupported = item.Interfaces.Database.Value;
                            }

                            calibrators.Add(calibrItem);
                        }

                        return calibrators.ToArray();
                    }
                    else
                    {
                        return await Task.FromResult<CWSICalibratorListItem[]>(new List<CWSICalibratorListItem>().ToArray());
                    }
                }
                else
                {
                    // Any other HTTP status is turned into a CommunicationException, using the
                    // server's ComStatus code when present.
                    if (calibratorList.Status.ComStatusCode.HasValue)
                    {
                        throw new CommunicationException((ComStatus)calibratorList.Status.ComStatusCode.Value);
                    }
                    throw new CommunicationException(ComStatus.ErrorOpening);
                }
            }
            catch (OperationCanceledException)
            {
                // NOTE: Operation here means client communication operation e.g. SendProcedures
                throw;
            }
            catch (Exception)
            {
                // Both catch clauses rethrow unchanged, so cancellations and all other failures
                // reach the caller as thrown.
                throw;
            }
        }

        /// <summary>
        /// Must be set from the list before any device operation; MakeSureConnectionIsOpen throws a
        /// CommunicationException while it is null. The getter is private, so outside code can only
        /// assign it.
        /// </summary>
        private CWSICalibratorListItem _selectedDevice;
        public CWSICalibratorListItem SelectedDevice
        { set { this._selectedDevice = value; } private get { return this._selectedDevice; } }

        /// <summary>
        /// Clears isCanceled, opens the connection and fetches full info for the selected device.
        /// On success the device stays reserved. A failure carrying a ComStatus closes the
        /// connection before throwing. A RequestTimeout status from the open step becomes
        /// OperationCanceledException, and any other failure becomes a plain Exception with the
        /// server message.
        /// </summary>
        public async Task<CalibratorEx> GetCalibratorInfoAsync(Guid destinationId)
        {
            isCanceled = false;
            Status cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
            if (cwsiStatus.Code == HttpStatusCode.Ok)
            {
                if (_consumerClient == null || Disposed)
                {
                    throw new CommunicationException(ComStatus.ErrorOpening);
                }

                ICWSIResponse<CalibratorInfo> calibratorInfo = await _consumerClient.GetCalibratorInfoAsync(destinationId, _secret, SelectedDevice.CommunicationID, GetCancellationToken());
                if (calibratorInfo.Status.Code == HttpStatusCode.Ok)
                {
                    ICalibratorAdapter adapter = CommonInterfaceAdapterFactory.GetCalibratorAdapter();
                    return ConvertReference.ConvCICalibratorToCalibrator(adapter.Adapt(calibratorInfo.DtoResult), _instrumentServices);
                }
                else
                {
                    if (calibratorInfo.Status.ComStatusCode.HasValue)
                    {
                        // The exception is built before CloseConnection overwrites cwsiStatus, so
                        // it keeps the original code and parameter.
                        CommunicationException ComEx = new CommunicationException(calibratorInfo.Status.ComStatusParameter, (ComStatus)calibratorInfo.Status.ComStatusCode.Value);
                        cwsiStatus = await CloseConnection(destinationId);
                        throw ComEx;
                    }
                    else
                    {
                        throw new Exception(calibratorInfo.Status.Message);
                    }
                }
            }
            else
            {
                if (cwsiStatus.ComStatusCode.HasValue)
                {
                    CommunicationException ComEx = new CommunicationException(cwsiStatus.ComStatusParameter, (ComStatus)cwsiStatus.ComStatusCode.Value);
                    cwsiStatus = await CloseConnection(destinationId);
                    throw ComEx;

                }
                else if (cwsiStatus.Code == HttpStatusCode.RequestTimeout)
                {
                    // MakeSureConnectionIsOpen reports its own cancellation as RequestTimeout, and
                    // this turns it back into a cancellation for the caller.
                    throw new OperationCanceledException();
                }
                else if (cwsiStatus.Message != null)
                {
                    throw new Exception(cwsiStatus.Message);
                }
                else
                {
                    throw new Exception();
                }
            }
        }

        /// <summary>
        /// Opens the connection and pushes database info, without checking either status, then
        /// fetches the device's instrument list; a non-Ok list status is thrown through
        /// ThrowComException. Each instrument becomes one list item. An instrument with results is
        /// described by its first result; one without results gets a placeholder.
        /// </summary>
        public async Task<CWSIResultListItem[]> GetResultsList(Guid destinationId)
        {
            await MakeSureConnectionIsOpen(destinationId);
            await SetDatabaseInfo(destinationId);
            ICWSIResponse<InstrumentCollection> cwsiResponse = await _consumerClient.GetCalibratorInstrumentListAsync(destinationId, _secret, SelectedDevice.CommunicationID);
            if (cwsiResponse.Status.Code != HttpStatusCode.Ok)
            {
                ThrowComException(cwsiResponse.Status);
            }

            IResultAdapter resultAdapter = CommonInterfaceAdapterFactory.GetResultAdapter();
            List<CWSIResultListItem> listItems = new List<CWSIResultListItem>();

            if (cwsiResponse.DtoResult != null && cwsiResponse.DtoResult.Items != null)
            {
                foreach (InstrumentCollectionItem instrument in cwsiResponse.DtoResult.Items)
                {
                    ResultListItem resultListItem = null;
                    CWSIResultListItem cwsiResultListItem = null;
                    if (instrument.Results != null && instrument.Results.Count > 0)
                    {
                        resultListItem = resultAdapter.Adapt(instrument.Results.FirstOrDefault());
                        // ASCII encoding replaces any non-ASCII character with '?', so the key
                        // bytes match the string only for ASCII keys.
                        resultListItem.Key = System.Text.Encoding.ASCII.GetBytes(instrument.InstrumentKey);
                        // InstrumentId must be in a Guid string format, or the Guid constructor
                        // throws FormatException.
                        resultListItem.OriginalInstrumentKey = new Guid(instrument.InstrumentId).ToByteArray();
                    }
                    if (resultListItem == null)
                    {
                        // Placeholder for an instrument without results: zero as-found and as-left
                        // counts, DateTime.MinValue as time, null path and keys, and no ResultId.
                        cwsiResultListItem = new CWSIResultListItem(instrument.PositionId, instrument.DeviceId, instrument.FunctionName, 0, 0, default(DateTime), null , null, null);
                    }
                    else
                    {
                        cwsiResultListItem = new CWSIResultListItem(resultListItem.PositionID, resultListItem.DeviceID, resultListItem.FunctionName, resultListItem.AsFoundResultCount,
                        resultListItem.AsLeftResultCount, resultListItem.Time, resultListItem.Path, resultListItem.Key, resultListItem.OriginalInstrumentKey);
                        if (instrument.Results != null)
                        {
                            // Takes the ResultId from the same first result that was adapted
                            // above; ReceiveResult later passes it back to the device.
                            cwsiResultListItem.ResultId = instrument.Results.FirstOrDefault().ResultId;
                        }
                        cwsiResultListItem.InstrumentVersion = resultListItem.InstrumentVersion;
                    }
                    
                    // Set on both kinds of item; RemoveReceivedInstrumentsFromDevice groups
                    // received items by this id.
                    cwsiResultListItem.InstrumentId = instrument.InstrumentId;
                    listItems.Add(cwsiResultListItem);
                }
                return listItems.ToArray();
            }
            else
            {
                return listItems.ToArray();
            }
        }


        /// <summary>
        /// Opens the connection, stores the calibrator for conversion and signals the start of
        /// receiving before fetching one result. On Ok it finds the local procedure, activates it
        /// and converts the result to an EventResult. A conversion failure is shown and leaves
        /// null. After an ErrorNotConnected status it reconnects and retries once. Other failures
        /// are shown to the user, and the method then returns null.
        /// </summary>
        public async Task<EventResult> ReceiveResult(ValtaRa.Calibrator calibrator, CWSIResultListItem rli, Guid destinationId, bool deleteInstruments, bool doNotAllowResultsDeletedUntilAllReceived)
        {
            await MakeSureConnectionIsOpen(destinationId);
            _currentCalibrator = calibrator;
            EventResult eventResult = null;
            _commonInterfaceUser.CommonInterface_StartReceiving();
            AppSettings appSettings = _instrumentServices.GetAppSettings();
            // DoReceiveResults returns null when neither an instrument nor an instrument key came
            // back. It throws CommunicationException when the user refuses an incomplete result,
            // and that exception leaves this method unhandled.
            ICWSIResponse<DordaLixInterface.Result> results = await DoReceiveResults(rli.ResultId, destinationId, deleteInstruments, doNotAllowResultsDeletedUntilAllReceived);
            if (results != null && results.Status.Code == HttpStatusCode.Ok)
            {
                DordaLixInterface.Result result = results.DtoResult;
                if (result == null)
                {
                    return null;
                }

                // Procedures are looked up by the position, device and function number that the
                // result's instrument carries.
                CalnProcedure procedure = _instrumentServices.GetProcedure(result.Instrument.PositionID, result.Instrument.DeviceID, result.Instrument.FunctionNumber, true);
                if (procedure != null)
                {
                    procedure.Active = true;
                    if (procedure.InstruFunction != null)
                    {
                        procedure.InstruFunction.AppSettings = appSettings;
                    }
                }
                try
                {
                    eventResult = ConvertResult.ConvertResultToEventResult(_currentCalibrator, result, _instrumentServices, procedure, true);
                }
                catch (DordaLixInterface.CommunicationException ex)
                {
                    string positionID = "";
                    // The message box caption is the PositionID, or the DeviceID when the
                    // PositionID is null or empty. Example: PositionID "" with DeviceID "D-3"
                    // gives "D-3".
                    if (rli.PositionID != null)
                    {
                        positionID = rli.PositionID;
                    }
                    if (positionID.Length == 0)
                    {
                        positionID = rli.DeviceID;
                    }
                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(ex.Status) + " " + ex.Message, positionID, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }

                // After conversion, _calibrators holds the list ConvertResult exposes, and
                // GetCalibratorsFromResults returns it.
                _calibrators = new ValtaRa.CalibratorList();
                _calibrators = ConvertResult.GetResultCalibratorList();
            }
            else
            {
                if (results != null && results.Status.Code != HttpStatusCode.Ok && results.Status.ComStatusCode.HasValue)
                {
                    // A lost device connection is handled by releasing and reserving the device
                    // again, then receiving the same result once more. The .Result call waits
                    // synchronously for that retry.
                    if (results.Status.ComStatusCode == ((int)ComStatus.ErrorNotConnected))
                    {
                        await CloseConnection(destinationId);
                        await MakeSureConnectionIsOpen(destinationId);
                        eventResult = ReReceiveResults(rli.ResultId, destinationId, deleteInstruments, doNotAllowResultsDeletedUntilAllReceived).Result;
                        // ReReceiveResults returns null on any failure, so null here means the
                        // retry also failed. The original status text is shown, and the connection
                        // is reset again.
                        if (eventResult == null)
                        {
                            string positionID = "";
                            if (rli.PositionID != null)
                            {
                                positionID = rli.PositionID;
                            }
                            if (positionID.Length == 0)
                            {
                                positionID = rli.DeviceID;
                            }
                            _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText((ComStatus)results.Status.ComStatusCode) + " " + results.Status.Message, positionID, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                            await CloseConnection(destinationId);
                            await MakeSureConnectionIsOpen(destinationId);
                        }
                    }
                    else
                    {
                        string positionID = "";
                        if (rli.PositionID != null)
                        {
                            positionID = rli.PositionID;
                        }
                        if (positionID.Length == 0)
                        {
                            positionID = rli.DeviceID;
                        }
                        _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText((ComStatus)results.Status.ComStatusCode) + " " + results.Status.Message, positionID, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    }
                }
                else
                {
                    // Reached for a non-Ok status without a ComStatus code, or when results is
                    // null; only the first case shows a message.
                    if (results != null && results.Status.Code != HttpStatusCode.Ok)
                    {
                        string positionID = "";
                        if (rli.PositionID != null)
                        {
                            positionID = rli.PositionID;
                        }
                        if (positionID.Length == 0)
                        {
                            positionID = rli.DeviceID;
                        }
                        _commonInterfaceUser.ShowMessageBox(results.Status.Message, positionID, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    }
                }
            }
            
        return eventResult;
        }
        ValtaRa.Calibrator _currentCalibrator;

        /// <summary>
        /// Repeats the success path of ReceiveResult for a retry, without activating the procedure.
        /// Every exception, including the ones raised in its own else branch, ends in the bare
        /// catch, so callers only ever see an EventResult or null. The connection is closed before
        /// a ComStatus error is thrown.
        /// </summary>
        private async Task<EventResult> ReReceiveResults(string resultId, Guid destinationId, bool deleteInstrument, bool doNotAllowResultsDeletedUntilAllReceived)
        {
            try
            {
                ICWSIResponse<DordaLixInterface.Result> results = await DoReceiveResults(resultId, destinationId, deleteInstrument, doNotAllowResultsDeletedUntilAllReceived);
                if (results.Status.Code == HttpStatusCode.Ok)
                {
                    DordaLixInterface.Result result = results.DtoResult;
                    CalnProcedure procedure = _instrumentServices.GetProcedure(result.Instrument.PositionID, result.Instrument.DeviceID, result.Instrument.FunctionNumber, true);
                    EventResult eventResult = ConvertResult.ConvertResultToEventResult(_currentCalibrator, result, _instrumentServices, procedure, true);

                    _calibrators = new ValtaRa.CalibratorList();
                    _calibrators = ConvertResult.GetResultCalibratorList();

                    return eventResult;
                }
                else
                {
                    if (results.Status.ComStatusCode.HasValue)
                    {
                        DordaLixInterface.CommunicationException ComEx = new DordaLixInterface.CommunicationException(results.Status.ComStatusParameter, (ComStatus)results.Status.ComStatusCode.Value);
                        await CloseConnection(destinationId);
                        throw ComEx;
                    }
                    else
                    {
                        throw new Exception(results.Status.Message);
                    }
                }
            }
            catch { return null; }
        }

        /// <summary>
        /// Fetches one result for the selected device, checks whether the instrument has incomplete
        /// results, and adapts the result to the common-interface type. A non-Ok fetch returns a
        /// response that has the fetch status and no payload. When the device gave no instrument,
        /// the instrument is rebuilt from the local procedure found by its key. The method returns
        /// null when there is no key either.
        /// </summary>
        private async Task<ICWSIResponse<DordaLixInterface.Result>> DoReceiveResults(string resultId, Guid destinationId, bool deleteInstruments, bool doNotAllowResultsDeletedUntilAllReceived)
        {
            IResultAdapter adapter = CommonInterfaceAdapterFactory.GetResultAdapter();

            ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.Result> cwsiResult = await _consumerClient.GetCalibratorResultAsync(destinationId, _secret, SelectedDevice.CommunicationID, resultId, GetCancellationToken());
            if (cwsiResult.Status.Code != HttpStatusCode.Ok)
            {
                return new CWSIResponse<DordaLixInterface.Result>(cwsiResult.Status, null);
            }

            // Check if the result is incomplete, that is - it has more instruments.
            // (PC Communicator only supports that a result has one and only one instrument.)
            Vellelia.CWSI.Domain.ClientApi.Entities.Instrument instrument = cwsiResult.DtoResult.Instrument;
            // On an Ok fetch, DtoResult is used without a null check. PartialContent from this
            // query is the signal for incomplete results.
            ICWSIResponse instrumentExistsMessage = await _consumerClient.DoesCalibratorInstrumentWithResultExistAsync(destinationId, _secret, SelectedDevice.CommunicationID, instrument, GetCancellationToken());
            if (instrumentExistsMessage.Status.Code == HttpStatusCode.PartialContent)
            {
                // Outcomes: results may not be deleted and deletion is requested, so receiving
                // fails. Deletion is not allowed and not requested, so the user is informed and
                // receiving goes on. Deletion is allowed and requested, so the user must confirm.
                // Deletion is allowed and not requested, so nothing is shown.
                if (doNotAllowResultsDeletedUntilAllReceived)
                {
                    // Incomplete results exists and user is not allowed to delete, error
                    string msgTextChoice;
                    if (deleteInstruments)
                    {
                        msgTextChoice = LangMan.GetDialogText("incompleteresultfail", "The Instrument contains incomplete calibration results and can therefore not be deleted after receive, please complete the calibration before receiving the results.");
                        _commonInterfaceUser.ShowMessageBox(msgTextChoice, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                        // Thrown as ErrorNotConnected. ReceiveResult does not catch it, while
                        // ReReceiveResults turns it into null.
                        throw new DordaLixInterface.CommunicationException(ComStatus.ErrorNotConnected);
                    }
                    else
                    {
                        // Incomplete results exists and user want to allow to receive but not allow to delete results
                        string msg = LangMan.GetDialogText("incompleteresultok", "The Instrument contains incomplete calibration results but only the complete results will be received.");
                        _commonInterfaceUser.ShowMessageBox(msg, LangMan.GetuniversalText("information", "Information"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                else
                {
                    if (deleteInstruments)
                    {
                        // Incomplete results exists and user want to delete
                        string msg = LangMan.GetDialogText("incompleteresultquestion", "The Instrument contains incomplete calibration results but only the complete results will be received, the incomplete results will also be deleted after receive, are you sure you want to receive?");
                        if (_commonInterfaceUser.ShowMessageBox(msg, LangMan.GetuniversalText("information", "Information"), MessageBoxButtons.YesNo, MessageBoxIcon.Information) != DialogResult.Yes)
                        {
                            throw new DordaLixInterface.CommunicationException(ComStatus.ErrorNotConnected);
                        }
                    }
                }
            }


            DordaLixInterface.Result ciResult = adapter.Adapt(cwsiResult.DtoResult);
            /*
             * If RCI failed to get the instrument from device, as in most cases, then we need to get the instrument
             * from the local database. To get the instrument from the local database we must use the instrument key.
             * If both methods fail, then we are not able to create the EventResult and obviously fail.
             * */
            if (ciResult.Instrument == null)
            {
                if (ciResult.InstrumentKey == null)
                {
                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(ComStatus.ErrorInvalidParameter), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return null;
                }

                // The local lookup uses the Base64 text of the key bytes. Example: bytes 01 02 03
                // become "AQID".
                string instrumentKey = Convert.ToBase64String(ciResult.InstrumentKey);
                // The selected device's manufacturer, model and serial number identify which
                // calibrator's downloaded procedures are searched.
                ValtaRa.Calibrator selectedCalibrator = new ValtaRa.Calibrator();
                selectedCalibrator.Manufacturer = _selectedDevice.CalManufacturer;
                selectedCalibrator.Model = _selectedDevice.CalModel;
                selectedCalibrator.SerialNbr = _selectedDevice.CalSerialNumber;
                CalnProcedure tempProc = _instrumentServices.GetProcedureCI(instrumentKey, selectedCalibrator);
                ciResult.Instrument = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, tempProc);
            }
            return new CWSIResponse<DordaLixInterface.Result>(cwsiResult.Status, ciResult);


        }

        /// <summary>
        /// Sends each procedure to the selected device, reporting success or failure per item
        /// through CommonInterface_SendStatus. Procedures the options forbid, procedures with
        /// DbCode 0, and procedures that fail conversion are reported as failed and skipped.
        /// Replacing an instrument already on the device needs confirmation, or is refused under
        /// mobileSecurityPlus when the instrument has results. After the loop, user and reference
        /// lists are pushed and the instrument list refreshed. A timeout is rethrown only after the
        /// connection is closed.
        /// </summary>
        public async Task<Status> SendProcedures(CalnProcsList proceduresList, Guid destinationId, bool mobileSecurityPlus, Person[] userlist, ValtaRa.CalibratorList references)
        {
            bool cwsiTimeoutHappened = false;
            OperationCanceledException canceledException = null;
            // Position of the current procedure, passed with every status callback. Each path
            // through the loop increments it, except the two break exits.
            int index = 0;
            Status cwsiStatus;
            // A cancel requested before the call starts sends nothing; only the connection is
            // closed and the process ended.
            if (!isCanceled)
            {

                _commonInterfaceUser.CommonInterface_StartSending();
                try
                {
                    if (_consumerClient == null || Disposed)
                    {
                        throw new CommunicationException(ComStatus.ErrorOpening);
                    }

                    cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                    // A non-Ok status from the open step skips all sending and falls through to
                    // the closing steps after the try.
                    if (cwsiStatus.Code == HttpStatusCode.Ok)
                    {
                        await SetDatabaseInfo(destinationId);

                        bool isCalibratorFcintf = SelectedDevice.IsFcIntF;

                        AppSettings appSettings = _instrumentServices.GetAppSettings();

                        bool yesToAll = false;
                        // Proceed to downloading the instruments:
                        foreach (CalnProcedure calnProc in proceduresList)
                        {
                            // Scale and checklist procedures are refused when their option flag is
                            // off. Each refusal is reported as failed with a message captioned
                            // "PositionID : Name".
                            if (calnProc.InstruFunction.IsScale() && !_options.OptionScaleCalibration)
                            {
                                string header = calnProc.InstruFunction.PositionID;
                                header = header + " : " + calnProc.InstruFunction.Name;
                                string message = LangMan.GetDialogText("NoScaleOption", "Instrument can not be sent, because Weighing Instrument option is missing.");
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                _commonInterfaceUser.ShowMessageBox(message, header, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                index++;
                                continue;
                            }
                            else if (calnProc.InstruFunction.IsCheckList() && !_options.OptionMaintenanceInspection)
                            {
                                string header = calnProc.InstruFunction.PositionID;
                                header = header + " : " + calnProc.InstruFunction.Name;
                                string message = LangMan.GetDialogText("NoMaintenanceOption", "Sending Instrument failed. Maintenance Inspection option is missing.");
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                _commonInterfaceUser.ShowMessageBox(message, header, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                index++;
                                continue;
                            }

                            if (calnProc.InstruFunction != null)
                            {
                                calnProc.InstruFunction.AppSettings = appSettings;
                            }

                            // A DbCode of 0 is reported as failed without any message.
                            if (calnProc.DbCode == 0)
                            {
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                index++;
                                continue;
                            }

                            DordaLixInterface.Instrument instrumentExistsInCalibrator = null;

                            // Create an Instrument 
                            DordaLixInterface.Instrument ciInstr;
                            try
                            {
                                ciInstr = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, calnProc);
                            }
                            catch (DordaLixInterface.CommunicationException ex)
                            {
                                _commonInterfaceUser.CommonInterface_SendStatus(null, index, false);
                                _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(ex.Status) + " " + ex.Message, GetInstrumentCaptionForErrorMessage(calnProc), MessageBoxButtons.OK, MessageBoxIcon.Information);
                                index++;
                                continue;
                            }

                            ciInstr.UserDefinedResultFields = Helpers.GetResultFreeFields(_instrumentServices);
                            ciInstr.UserDefinedPositionFields = Helpers.GetPositionFreeFields(_instrumentServices, calnProc.InstruFunction);
                            ciInstr.UserDefinedDeviceFields = Helpers.GetDeviceFreeFields(_instrumentServices, calnProc.InstruFunction);
                            ciInstr.UserDefinedFunctionFields = Helpers.GetFunctionFreeFields(_instrumentServices, calnProc.InstruFunction);
                            if (_database != null)
                            {
                                // The database key sent is the Guid's default string form, for
                                // example "0f8fad5b-d9cb-469f-a165-70867728950e".
                                ciInstr.DatabaseKeyID = _database.Guid.ToString();
                            }

                            // Check whether the instrument already exists in the calibrator. Only if the device is NOT FCINTF, since FCINTF has no instruments list.
                            // If it's an FcIntF, then we don't check the instrument since it has no instruments list. Otherwise FcIntF would complain in the GetCalibratorInstrument call.
                            ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument> instrumentExistsMessage = null;
                            if (!isCalibratorFcintf)
                            {
                                IInstrumentAdapter instrumentAdapter = CommonInterfaceAdapterFactory.GetInstrumentAdapter();
                                Vellelia.CWSI.Domain.ClientApi.Entities.Instrument cwsiInstrument = instrumentAdapter.Adapt(ciInstr);
                                // The existence check goes to the device for each non-FcIntF
                                // procedure. Its response is later passed to DoDownloadInstrument,
                                // which deletes the old copy when the status is Ok.
                                instrumentExistsMessage = await _consumerClient.DoesCalibratorInstrumentExistAsync(destinationId, _secret, SelectedDevice.CommunicationID, cwsiInstrument, GetCancellationToken());
                                instrumentExistsInCalibrator = instrumentAdapter.Adapt(instrumentExistsMessage.DtoResult);
                                // BadRequest with a ComStatus throws, which the outer catch
                                // handles. The remaining procedures are not sent, the error is
                                // shown and the connection is closed.
                                if (instrumentExistsMessage.Status.Code == HttpStatusCode.BadRequest)
                                {
                                    if (instrumentExistsMessage.Status.ComStatusCode.HasValue)
                                    {
                                        throw new CommunicationException("", (ComStatus)instrumentExistsMessage.Status.ComStatusCode.Value);
                                    }
                                }
                            }

                            // A non-null adapted instrument takes the overwrite path. It is kept
                            // so the original can be written back if the replacement fails.
                            if (instrumentExistsInCalibrator != null)
                            {
                                // Checking instrument result mode
                                if (mobileSecurityPlus)
                                {
                                    // Under mobileSecurityPlus, an existing instrument reporting
                                    // complete (Ok) or incomplete (PartialContent) results is
                                    // never overwritten.
                                    Vellelia.CWSI.Domain.ClientApi.Entities.Instrument compressedInstrument = CommonInterfaceAdapterFactory.GetInstrumentAdapter().Adapt(ciInstr);
                                    ICWSIResponse instrResultExistsMessage = await _consumerClient.DoesCalibratorInstrumentWithResultExistAsync(destinationId, _secret, SelectedDevice.CommunicationID, compressedInstrument, GetCancellationToken());
                                    if (instrResultExistsMessage.Status != null)
                                    {
                                        if (instrResultExistsMessage.Status.Code == HttpStatusCode.Ok || instrResultExistsMessage.Status.Code == HttpStatusCode.PartialContent)
                                        {
                                            _commonInterfaceUser.ShowMessageBox(LangMan.GetDialogText("InstrumentHasResults_message", "The instrument '%1' is not allowed to be overwritten because it has results.", Helpers.CreateFriendlyName(calnProc)),
                                                LangMan.GetuniversalText("InstrumentHasResults_caption", "Instrument Has Results"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                                            _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                            index++;
                                            continue;
                                        }
                                    }
                                }
                                // Once the user picks the answer that yields DialogResult.OK,
                                // yesToAll stays true and later existing instruments are
                                // overwritten without asking. Yes overwrites only this one, and
                                // any other answer skips it.
                                if (yesToAll == true)
                                {
                                    cwsiStatus = await DoDownloadInstrument(ciInstr, instrumentExistsMessage, destinationId);
                                    _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, true);
                                }
                                else
                                {
                                    string headertxt = "";
                                    if (calnProc.InstruFunction.PositionID != null)
                                    {
                                        headertxt = calnProc.InstruFunction.PositionID;
                                    }
                                    if (headertxt.Length == 0)
                                    {
                                        headertxt = calnProc.InstruFunction.DeviceID;
                                    }
                                    if (calnProc.InstruFunction.Name == null)
                                    {
                                        headertxt = headertxt + " : " + calnProc.InstruFunction.Abbrn;
                                    }
                                    else
                                    {
                                        headertxt = headertxt + " : " + calnProc.InstruFunction.Name;
                                    }
                                    DialogResult dr = _commonInterfaceUser.ShowBxMessageBox(headertxt);
                                    if (dr == DialogResult.Yes)
                                    {
                                        cwsiStatus = await DoDownloadInstrument(ciInstr, instrumentExistsMessage, destinationId);
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, true);
                                    }
                                    else if (dr == DialogResult.OK)
                                    {
                                        cwsiStatus = await DoDownloadInstrument(ciInstr, instrumentExistsMessage, destinationId);
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, true);
                                        yesToAll = true;
                                    }
                                    else
                                    {
                                        // A skipped instrument leaves cwsiStatus as it was from
                                        // the previous step, and the checks below then read that
                                        // value.
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                    }
                                }
                            }
                            else
                            {
                                cwsiStatus = await DoDownloadInstrument(ciInstr, instrumentExistsMessage, destinationId);
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, true);
                            }
                            // Cancellation is checked only between procedures. Confirming it
                            // breaks out of the loop, and the user and reference updates after the
                            // loop still run; declining clears the flag and sending goes on.
                            if(isCanceled)
                            {
                                if (_commonInterfaceUser.ShowMessageBox(LangMan.GetuniversalText("CancelSend", "Are you sure you want to cancel?"), "Cancel", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                                {
                                    break;
                                }
                                else
                                {
                                    isCanceled = false;
                                }
                            }

                            // After a lost connection, the device is released and reserved again
                            // and the same instrument is sent once more. A second failure is
                            // reported and the connection is reset again. Any other ComStatus
                            // error is reported, and the original instrument is written back when
                            // one existed.
                            if (cwsiStatus.Code != HttpStatusCode.Ok && cwsiStatus.ComStatusCode.HasValue)
                            {
                                if (cwsiStatus.ComStatusCode.Value == (int)ComStatus.ErrorNotConnected)
                                {
                                    cwsiStatus = await CloseConnection(destinationId);
                                    cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                                    cwsiStatus = await DoDownloadInstrument(ciInstr, instrumentExistsMessage, destinationId);
                                    if (cwsiStatus.Code != HttpStatusCode.Ok)
                                    {
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                        ShowErrorMessage(calnProc, cwsiStatus);
                                        cwsiStatus = await CloseConnection(destinationId);
                                        cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                                    }
                                    else
                                    {
                                        _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, true);
                                    }
                                }
                                else
                                {
                                    _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                    string caption = "";
                                    if (calnProc.InstruFunction.PositionID != null)
                                    {
                                        caption = calnProc.InstruFunction.PositionID;
                                    }
                                    if (caption.Length == 0)
                                    {
                                        caption = calnProc.InstruFunction.DeviceID;
                                    }
                                    if (calnProc.InstruFunction.Name == null)
                                    {
                                        caption = caption + " : " + calnProc.InstruFunction.Abbrn;
                                    }
                                    else
                                    {
                                        caption = caption + " : " + calnProc.InstruFunction.Name;
                                    }
                                    if (instrumentExistsInCalibrator != null)
                                    {
                                        // The restore is skipped when the device is out of space,
                                        // and any failure while restoring is ignored, so the
                                        // original error is still shown.
                                        if (cwsiStatus.ComStatusCode.Value != (int)ComStatus.ErrorNoSpace)
                                        {
                                            // Restore instrument in devce if new instrument was not written
                                            // Device memory situation:
                                            // 1. Delete will not succeed if device has instrument but not any results
                                            // 2. If write of new instrument fail because device memory is full, then original instrument should be restored...
                                            try
                                            {
                                                await DoDownloadInstrument(instrumentExistsInCalibrator, instrumentExistsMessage, destinationId);
                                                await _consumerClient.RefreshCalibratorInstrumentListAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());
                                            }
                                            catch { }
                                        }
                                    }
                                    string errorMessage = Helpers.GetErrorText((DordaLixInterface.ComStatus)cwsiStatus.ComStatusCode.Value);

                                    // If the server message already contains the localized error
                                    // text, it is shown on its own. Otherwise the localized text
                                    // and the status parameter are shown. Example: for message
                                    // "Write failed: <text>", the message is shown unchanged.
                                    if (cwsiStatus.Message.Contains(errorMessage))
                                    {
                                        _commonInterfaceUser.ShowMessageBox(cwsiStatus.Message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                    }
                                    else
                                    {
                                        _commonInterfaceUser.ShowMessageBox(errorMessage + " " + cwsiStatus.ComStatusParameter, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                    }
                                    // The loop stops so that no further instruments are sent to a
                                    // full device.
                                    if (cwsiStatus.ComStatusCode.Value == (int)DordaLixInterface.ComStatus.ErrorNoSpace)
                                    {
                                        // ErrorNoSpace, break the loop when no space
                                        break;
                                    }
                                }
                            }
                            else if (cwsiStatus.Code != HttpStatusCode.Ok)
                            {
                                _commonInterfaceUser.CommonInterface_SendStatus(calnProc, index, false);
                                string caption = "";
                                if (calnProc.InstruFunction.PositionID != null)
                                {
                                    caption = calnProc.InstruFunction.PositionID;
                                }
                                if (caption.Length == 0)
                                {
                                    caption = calnProc.InstruFunction.DeviceID;
                                }
                                if (calnProc.InstruFunction.Name == null)
                                {
                                    caption = caption + " : " + calnProc.InstruFunction.Abbrn;
                                }
                                else
                                {
                                    caption = caption + " : " + calnProc.InstruFunction.Name;
                                }
                                _commonInterfaceUser.ShowMessageBox(cwsiStatus.Message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);

                            }

                            // If Instrument OK or ErrorNotConnected - continue with other instruments
                            index++;
                            instrumentExistsInCalibrator = null;
                            instrumentExistsMessage = null;
                        } // for loop

                        // FcIntF devices receive neither user nor reference lists and get no list
                        // refresh. Each list is sent only if the caller supplied it and the device
                        // reports support for it.
                        if (!isCalibratorFcintf)
                        {
                            if (userlist != null)
                            {
                                if (SelectedDevice.IsUserSupported)
                                {
                                    // Users are converted to the common-interface form and then
                                    // adapted to the server entity type before being sent as one
                                    // collection.
                                    IEnumerable<Vellelia.CWSI.Domain.ClientApi.Entities.User> users = CommonInterfaceAdapterFactory.GetUserAdapter().Adapt(ConvertUser.ConvUserListToCiUserList(userlist));
                                    if (users != null)
                                    {
                                        UserCollection userList = new UserCollection();
                                        userList.Items.AddRange(users);
                                        await _consumerClient.UpdateCalibratorUserListAsync(destinationId, _secret, _selectedDevice.CommunicationID, userList, GetCancellationToken());
                                    }
                                }
                            }
                            if (references != null)
                            {
                                if (SelectedDevice.IsReferencesSupported)
                                {
                                    IEnumerable<Vellelia.CWSI.Domain.ClientApi.Entities.Reference> refers = CommonInterfaceAdapterFactory.GetReferenceAdapter().Adapt(ConvertReference.ConvCalibratorsToCICalibrators(references));
                                    if (refers != null)
                                    {
                                        ReferenceCollection referList = new ReferenceCollection();
                                        referList.Items.AddRange(refers);
                                        await _consumerClient.UpdateCalibratorReferenceListAsync(destinationId, _secret, _selectedDevice.CommunicationID, referList, GetCancellationToken());
                                    }
                                }
                            }

                            // Asks the device to refresh its instrument list after all writes.
                            await _consumerClient.RefreshCalibratorInstrumentListAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());

                        }


                        cwsiStatus = await CloseConnection(destinationId);

                        _commonInterfaceUser.CommonInterface_EndProcess();
                    }
                }
                catch (OperationCanceledException canceledEx)
                {
                    // The timeout is recorded and rethrown only after the closing steps below have
                    // run.
                    _commonInterfaceUser.CommonInterface_SendStatus(null, index, false);
                    cwsiTimeoutHappened = true;
                    canceledException = canceledEx;
                }
                catch (DordaLixInterface.CommunicationException ex)
                {
                    // CommunicationExceptions from any step in the try block are shown once here,
                    // with the localized status text.
                    _commonInterfaceUser.CommonInterface_SendStatus(null, index, false);
                    _commonInterfaceUser.ShowMessageBox(Helpers.GetErrorText(ex.Status) + " " + ex.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                }

                // Runs after normal completion and after either caught exception, so the device is
                // released before the method returns or rethrows.
                cwsiStatus = await CloseConnection(destinationId);

                _commonInterfaceUser.CommonInterface_EndProcess();
                
                if (cwsiTimeoutHappened)
                {
                    throw canceledException;
                }
            }
            else
            {
                cwsiStatus = await CloseConnection(destinationId);
                _commonInterfaceUser.CommonInterface_EndProcess();
            }
            // The returned status is the one from the last CloseConnection, which is null when no
            // device is selected or the instance is disposed.
            return cwsiStatus;
        }

        /// <summary>
        /// Adapts the instrument to the server type and sends it. On a non-FcIntF device, when the
        /// existence check returned Ok, the old copy is first deleted on the device and in the
        /// local download records. After a successful add, the local record is rewritten with the
        /// key the device returned. Cancellation is rethrown; any other exception returns the
        /// status reached so far, which is null if the add was never answered.
        /// </summary>
        private async Task<Status> DoDownloadInstrument(DordaLixInterface.Instrument ciInstr, ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument> instrumentExistsMessage, System.Guid destinationId)
        {
            Status cwsiStatus = null;
            try
            {
                // Send the instrument to the destination client
                IInstrumentAdapter instrAdapter = CommonInterfaceAdapterFactory.GetInstrumentAdapter();
                Vellelia.CWSI.Domain.ClientApi.Entities.Instrument cwsiInstrument = instrAdapter.Adapt(ciInstr);
                // For FcIntF devices instrumentExistsMessage is null. The IsFcIntF test comes
                // first, so it is not dereferenced then.
                if (!SelectedDevice.IsFcIntF && instrumentExistsMessage.Status.Code == HttpStatusCode.Ok)
                {
                    // The instrument already exists in the calibrator, so we need to delete it first.
                    // 1. Try to delete the instrument in the calibrator
                    await _consumerClient.DeleteCalibratorInstrumentAsync(destinationId, _secret, SelectedDevice.CommunicationID, instrumentExistsMessage.DtoResult.InstrumentId, GetCancellationToken());
                    // 2. Erase the instrument in the database
                        ValtaRa.Calibrator cal = new ValtaRa.Calibrator();
                        cal.Manufacturer = _selectedDevice.CalManufacturer;
                        cal.Model = _selectedDevice.CalModel;
                        cal.SerialNbr = _selectedDevice.CalSerialNumber;
                        _instrumentServices.DeleteDownloadedInstrCI(ciInstr.DeviceID, ciInstr.FunctionNumber, cal);
                }
                ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentCollectionItem> restRes = await _consumerClient.AddCalibratorInstrumentAsync(destinationId, _secret, SelectedDevice.CommunicationID, cwsiInstrument, GetCancellationToken());
                cwsiStatus = restRes.Status;
                if (restRes.Status.Code == HttpStatusCode.Ok)
                {
                    // When the instrument is successfully downloaded, submit the status to the disk db dl table.
                    ValtaRa.Calibrator cal = new ValtaRa.Calibrator();
                    cal.Manufacturer = _selectedDevice.CalManufacturer;
                    cal.Model = _selectedDevice.CalModel;
                    cal.SerialNbr = _selectedDevice.CalSerialNumber;
                    // The record is removed and then saved again with the returned key; a missing
                    // payload saves an empty key.
                    _instrumentServices.DeleteDownloadedInstrCI(ciInstr.DeviceID, ciInstr.FunctionNumber, cal);
                    string tempKey = "";
                    if (restRes.DtoResult != null)
                    {
                        tempKey = restRes.DtoResult.InstrumentKey;
                    }
                    _instrumentServices.SaveDownloadedInstrCI(ciInstr.PositionID, ciInstr.DeviceID, ciInstr.FunctionNumber, cal, tempKey);
                }
                return cwsiStatus;
            }
            catch (OperationCanceledException)
            {
                throw;
            }
            catch (Exception)
            {
                return cwsiStatus;
            }
        }

        /// <summary>
        /// Opens the connection and deletes each received instrument from the device once. Items
        /// are grouped by InstrumentId and the first of each group is kept. Example: items with ids
        /// A, A, B give two deletes. A successful delete also removes the local download record,
        /// and a failed one is shown with the result's friendly id. CommonInterface_EndProcess runs
        /// in every case.
        /// </summary>
        public async Task RemoveReceivedInstrumentsFromDevice(CWSIResultItem[] receiveList, System.Guid destinationId)
        {
            await MakeSureConnectionIsOpen(destinationId);
            try
            {
            foreach (CWSIResultItem cri in receiveList.GroupBy(r => r.InstrumentId).Select(g => g.First()).ToList())
            {
                DordaLixInterface.Instrument removeInstrument;
                // Converted first so the device ID and function number are available for the local
                // cleanup.
                removeInstrument = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, cri.EventResult.CalnProcedure);
                ICWSIResponse cwsiResult = await _consumerClient.DeleteCalibratorInstrumentAsync(destinationId, _secret, SelectedDevice.CommunicationID, cri.InstrumentId);

                if (cwsiResult.Status.Code == HttpStatusCode.Ok)
                    {
                        ValtaRa.Calibrator cal = new ValtaRa.Calibrator();
                        cal.Manufacturer = _selectedDevice.CalManufacturer;
                        cal.Model = _selectedDevice.CalModel;
                        cal.SerialNbr = _selectedDevice.CalSerialNumber;
                        _instrumentServices.DeleteDownloadedInstrCI(removeInstrument.DeviceID, removeInstrument.FunctionNumber, cal);
                    }
                    else if(cwsiResult.Status.ComStatusCode.HasValue)
                    {
                        _commonInterfaceUser.ShowMessageBox(cri.EventResult.GetFriendlyID()+"\n"+Helpers.GetErrorText((ComStatus)cwsiResult.Status.ComStatusCode),
                        LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    else
                    {
                        _commonInterfaceUser.ShowMessageBox(cri.EventResult.GetFriendlyID() + "\n" + cwsiResult.Status.Message,
                        LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                

                // Refreshes the device's list once after all deletes, then releases the device.
                await _consumerClient.RefreshCalibratorInstrumentListAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());
                await CloseConnection(destinationId);
            }
            finally
            {
                _commonInterfaceUser.CommonInterface_EndProcess();
            }
        }

        /// <summary>
        /// Returns the ids of the files on the selected device. The result is an empty array when
        /// an Ok response has no payload, and null for a non-Ok response. A CommunicationException
        /// is rethrown as a new one with the same message, and the localized text for its status
        /// becomes the inner exception.
        /// </summary>
        public async Task<String[]> GetFileList(Guid destinationId)
        {
            try
            {
                Status cwsiStatus = null;
                cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                if (cwsiStatus.Code != HttpStatusCode.Ok)
                {
                    ThrowComException(cwsiStatus);
                }
                ICWSIResponse<FileCollection> cwsiResponse = await _consumerClient.GetCalibratorFileListAsync(destinationId, _secret, SelectedDevice.CommunicationID, GetCancellationToken());

                if (cwsiResponse.Status.Code == HttpStatusCode.Ok)
                {
                    List<string> fileNames = new List<string>();
                    if (cwsiResponse.DtoResult != null)
                    {
                        foreach (FileCollectionItem file in cwsiResponse.DtoResult.Items)
                        {
                            fileNames.Add(file.FileId);
                        }
                    }
                    return fileNames.ToArray();
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                if (ex is DordaLixInterface.CommunicationException)
                {
                    throw new DordaLixInterface.CommunicationException(ex.Message, new Exception(Helpers.GetErrorText(((DordaLixInterface.CommunicationException)ex).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// The file arrives as Base64 text of gzip data and is decoded, then decompressed. A non-Ok
        /// status or a missing payload returns null.
        /// </summary>
        public async Task<byte[]> GetFileData(string fileId, Guid destinationId)
        {
            try
            {
                Status cwsiStatus = null;
                cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                if (cwsiStatus.Code != HttpStatusCode.Ok)
                {
                    ThrowComException(cwsiStatus);
                }
                ICWSIResponse<Vellelia.CWSI.Domain.ClientApi.Entities.File> cwsiResponse = await _consumerClient.GetCalibratorFileAsync(destinationId, _secret, SelectedDevice.CommunicationID, fileId, GetCancellationToken());
                if (cwsiResponse.Status.Code == HttpStatusCode.Ok && cwsiResponse.DtoResult != null)
                {
                    return DeCompress(System.Convert.FromBase64String(cwsiResponse.DtoResult.Data));
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                if (ex is DordaLixInterface.CommunicationException)
                {
                    throw new DordaLixInterface.CommunicationException(ex.Message, new Exception(Helpers.GetErrorText(((DordaLixInterface.CommunicationException)ex).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Mirrors GetFileData: the bytes are gzip-compressed, then Base64-encoded under the given
        /// file id. The server status is returned without interpretation.
        /// </summary>
        public async Task<Status> SetFileData(string fileId, byte[] data, Guid destinationId)
        {
            try
            {
                Status cwsiStatus = null;
                cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                if (cwsiStatus.Code != HttpStatusCode.Ok)
                {
                    ThrowComException(cwsiStatus);
                }
                Vellelia.CWSI.Domain.ClientApi.Entities.File file = new Vellelia.CWSI.Domain.ClientApi.Entities.File();
                file.Data = Convert.ToBase64String(Compress(data));
                file.FileId = fileId;
                ICWSIResponse cwsiResponse = await _consumerClient.AddCalibratorFileAsync(destinationId, _secret, SelectedDevice.CommunicationID, file, GetCancellationToken());
                return cwsiResponse.Status;
            }
            catch (Exception ex)
            {
                if (ex is DordaLixInterface.CommunicationException)
                {
                    throw new DordaLixInterface.CommunicationException(ex.Message, new Exception(Helpers.GetErrorText(((DordaLixInterface.CommunicationException)ex).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Deletes one file by id after opening the connection. Errors are wrapped as in
        /// GetFileList.
        /// </summary>
        public async Task<Status> RemoveFile(string fileId, Guid destinationId)
        {
            try
            {
                Status cwsiStatus = null;
                cwsiStatus = await MakeSureConnectionIsOpen(destinationId);
                if (cwsiStatus.Code != HttpStatusCode.Ok)
                {
                    ThrowComException(cwsiStatus);
                }
                ICWSIResponse cwsiResponse = await _consumerClient.DeleteCalibratorFileAsync(destinationId, _secret, SelectedDevice.CommunicationID, fileId, GetCancellationToken());
                return cwsiResponse.Status;
            }
            catch (Exception ex)
            {
                if (ex is DordaLixInterface.CommunicationException)
                {
                    throw new DordaLixInterface.CommunicationException(ex.Message, new Exception(Helpers.GetErrorText(((DordaLixInterface.CommunicationException)ex).Status)));
                }
                else
                {
                    throw;
                }
            }
        }

        /// <summary>
        /// Unlike the other device operations, this does not open the connection itself. It pushes
        /// database info if due and replaces the instrument with the given id with the converted
        /// procedure.
        /// </summary>
        public async Task<Status> UpdateInstrument(ValtaRa.CalnProcedure instrument, Guid destinationId, string instrumentId)
        {
            await SetDatabaseInfo(destinationId);
            _instrumentServices.GetAppSettings();

            DordaLixInterface.Instrument instrumentIn = ConvertInstrument.ConvCalnProcToInstrument(_instrumentServices, instrument);
            Vellelia.CWSI.Domain.ClientApi.Entities.Instrument cWSI_Instrument = CommonInterfaceAdapterFactory.GetInstrumentAdapter().Adapt(instrumentIn);
            ICWSIResponse cwsiResponse = await _consumerClient.UpdateCalibratorInstrumentAsync(destinationId, _secret, SelectedDevice.CommunicationID, instrumentId, cWSI_Instrument, GetCancellationToken());
            return cwsiResponse.Status;
        }

        /// <summary>
        /// Holds the list captured by the last successful receive, or null before any.
        /// </summary>
        public ValtaRa.CalibratorList GetCalibratorsFromResults()
        {
            return _calibrators;
        }

        ValtaRa.CalibratorList _calibrators = null;

        /// <summary>
        /// The gzip stream is opened with leaveOpen true and disposed before ToArray, so its final
        /// block is written while the memory stream stays readable. Empty input still yields a
        /// valid gzip stream.
        /// </summary>
        private static byte[] Compress(byte[] raw)
        {
            using (MemoryStream memory = new MemoryStream())
            {
                using (GZipStream gzip = new GZipStream(memory, CompressionMode.Compress, true))
                {
                    gzip.Write(raw, 0, raw.Length);
                }
                return memory.ToArray();
            }
        }

        /// <summary>
        /// Reads the decompressed data in 4096-byte chunks until Read returns 0. Example: 10000
        /// bytes might come back as 4096, 4096 and 1808 bytes. Data that is not gzip makes
        /// GZipStream throw InvalidDataException.
        /// </summary>
        private static byte[] DeCompress(byte[] raw)
        {
            using (GZipStream stream = new GZipStream(new MemoryStream(raw), CompressionMode.Decompress))
            {
                const int size = 4096;
                byte[] buffer = new byte[size];
                using (MemoryStream memory = new MemoryStream())
                {
                    int count = 0;
                    do
                    {
                        count = stream.Read(buffer, 0, size);
                        if (count > 0)
                        {
                            memory.Write(buffer, 0, count);
                        }
                    }
                    while (count > 0);
                    return memory.ToArray();
                }
            }
        }

        /// <summary>
        /// Requires a selected device and a live client, otherwise it throws
        /// CommunicationException. It reserves the device and, if that succeeds, marks
        /// communication active with the plant path separator from the app settings. The status of
        /// the last call made is returned. A timeout becomes a RequestTimeout status after the
        /// connection is closed and the process ended.
        /// </summary>
        private async Task<Status> MakeSureConnectionIsOpen(Guid destinationId)
        {
            if (_selectedDevice == null)
            {
                throw new DordaLixInterface.CommunicationException(LangMan.GetuniversalText("ERR_UNSELECTED_CALIBRATOR", "No device (calibrator) selected from Calibrator selection list."));
            }

            if (_consumerClient == null || Disposed)
            {
                throw new CommunicationException(ComStatus.ErrorOpening);
            }
            Status cwsiStatus;
            try
            {
                //Reserve calibrator            
                ICWSIResponse response = await _consumerClient.ReserveCalibratorAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());
                cwsiStatus = response.Status;
                if (response.Status.Code == HttpStatusCode.Ok)
                {
                    // Set connection status to Active
                    Communication parameters = new Communication();
                    parameters.Active = true;
                    // The separator is taken from the app settings and sent as a string.
                    parameters.PlantPathSeparator = _instrumentServices.GetAppSettings().PlantSeparator.ToString();
                    ICWSIResponse commResponse = await _consumerClient.SetCalibratorCommunicationAsync(destinationId, _secret, _selectedDevice.CommunicationID, parameters, GetCancellationToken());
                    cwsiStatus = commResponse.Status;
                }
                    // Non-Ok reservations return here too, without closing; only the cancellation
                    // path reaches the close below.
                    return cwsiStatus;
            }
            catch(OperationCanceledException)
            {
                cwsiStatus = new Status();
                cwsiStatus.Code = HttpStatusCode.RequestTimeout;
            }

            await CloseAndEndConnection(destinationId);
            return cwsiStatus;
        }
        /// <summary>
        /// GetCancellationToken adds one token source per request, and Dispose cancels those still
        /// pending.
        /// </summary>
        ArrayList cancelTokenList = new System.Collections.ArrayList();
        /// <summary>
        /// Pushes the adapted database info only when a database is set, the device supports it and
        /// it was not yet pushed on this connection. The flag is set whatever status comes back.
        /// When skipped, it returns null.
        /// </summary>
        private async Task<Status> SetDatabaseInfo(Guid destinationId)
        {
            Status cwsiStatus = null;
            if (_database != null && SelectedDevice.IsDatabaseSupported && !_databaseInfoUpdated)
            {
                Vellelia.CWSI.Domain.ClientApi.Entities.DatabaseInfo dbInfo = CommonInterfaceAdapterFactory.GetDatabaseAdapter().Adapt(ConvertUser.ConvDatabaseToCiDatabase(_database));
                ICWSIResponse response = await _consumerClient.SetCalibratorDatabaseInfoAsync(destinationId, _secret, SelectedDevice.CommunicationID, dbInfo);
                _databaseInfoUpdated = true;
                cwsiStatus = response.Status;
            }
            return cwsiStatus;
        }

        private System.Threading.CancellationToken GetCancellationToken()
        {
            // The delay is the number of seconds times 1000. Example: 30 gives 30000 ms. Values
            // above 2147483 overflow the int product, which the constructor rejects unless it
            // happens to equal -1.
            System.Threading.CancellationTokenSource cancelTokenSource = new System.Threading.CancellationTokenSource(_timeoutInSeconds * 1000);
            cancelTokenList.Add(cancelTokenSource);
            return cancelTokenSource.Token;
        }
        /// <summary>
        /// Marks communication inactive and then releases the device, but only when there is a
        /// client and a selected device and the instance is not disposed. Otherwise it returns
        /// null. After a timeout it waits 100 ms and tries both steps again. A second timeout on
        /// the inactive step is ignored, while one on the release propagates.
        /// </summary>
        private async Task<Status> CloseConnection(Guid destinationId)
        {
            Status cwsiStatus = null;
            bool timeOutHappened = false;
            if (_consumerClient != null && _selectedDevice != null && !Disposed)
            {
                try
                {
                    // Set connection status to Inactive
                    await _consumerClient.SetCalibratorCommunicationAsync(destinationId, _secret, _selectedDevice.CommunicationID, new Communication() { Active = false }, GetCancellationToken());
                    ICWSIResponse cwsiResponse = await _consumerClient.ReleaseCalibratorAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());
                    cwsiStatus = cwsiResponse.Status;
                }
                catch (OperationCanceledException)
                {
                    timeOutHappened = true;
                }
                if (timeOutHappened && !Disposed)
                {
                    // Thread.Sleep blocks the current thread for the pause instead of awaiting.
                    System.Threading.Thread.Sleep(100);
                    try
                    {
                        await _consumerClient.SetCalibratorCommunicationAsync(destinationId, _secret, _selectedDevice.CommunicationID, new Communication() { Active = false }, GetCancellationToken());
                    }
                    catch (OperationCanceledException) { }
                    ICWSIResponse cwsiResponse = await _consumerClient.ReleaseCalibratorAsync(destinationId, _secret, _selectedDevice.CommunicationID, GetCancellationToken());
                    cwsiStatus = cwsiResponse.Status;
                }
                // Cleared so the next opened connection pushes database info again.
                _databaseInfoUpdated = false;
            }

            return cwsiStatus;
        }

        /// <summary>
        /// Used by Dispose, by the timeout path of MakeSureConnectionIsOpen and by callers; it adds
        /// the end-of-process signal to CloseConnection.
        /// </summary>
        public async Task<Status> CloseAndEndConnection(Guid destinationId)
        {
            Status cwsiStatus = await CloseConnection(destinationId);
            _commonInterfaceUser.CommonInterface_EndProcess();
            return cwsiStatus;
        }

        /// <summary>
        /// Set by both cancel methods and read by SendProcedures before it starts and after each
        /// instrument. It is cleared by GetCalibratorInfoAsync and when the user declines the
        /// cancel prompt.
        /// </summary>
        bool isCanceled = false;
        /// <summary>
        /// Releases the device before raising the flag, so an active send notices the cancellation
        /// only after its current instrument.
        /// </summary>
        public async Task<Status>  CancelSendReceive(Guid destinationId)
        {
            Status cwsiStatus = await CloseConnection(destinationId);
            isCanceled = true;
            return cwsiStatus;
        }

        /// <summary>
        /// Only raises the flag; the connection stays open until the send loop reacts.
        /// </summary>
        public void CancelSendProcedure()
        {
            isCanceled = true;
        }


        /// <summary>
        /// Uses the ErrorNotConnected text when the status carries no ComStatus code.
        /// </summary>
        private void ShowErrorMessage(CalnProcedure calnProc, Status cwsiStatus)
        {
            string caption = GetInstrumentCaptionForErrorMessage(calnProc);
            string errorMessage = "";
            if (cwsiStatus.ComStatusCode.HasValue)
            {
                errorMessage = Helpers.GetErrorText((ComStatus)cwsiStatus.ComStatusCode.Value);
            }
            else
            {
                errorMessage = Helpers.GetErrorText(ComStatus.ErrorNotConnected);
            }
            _commonInterfaceUser.ShowMessageBox(errorMessage + " " + cwsiStatus.ComStatusParameter, caption, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Example: PositionID null, DeviceID "D-3", Name null and Abbrn "TC" give "D-3 : TC".
        /// </summary>
        private string GetInstrumentCaptionForErrorMessage(CalnProcedure calnProc)
        {
            string caption = "";
            if (calnProc.InstruFunction.PositionID != null)
            {
                caption = calnProc.InstruFunction.PositionID;
            }
            if (caption.Length == 0)
            {
                caption = calnProc.InstruFunction.DeviceID;
            }
            if (calnProc.InstruFunction.Name == null)
            {
                caption = caption + " : " + calnProc.InstruFunction.Abbrn;
            }
            else
            {
                caption = caption + " : " + calnProc.InstruFunction.Name;
            }
            return caption;
        }

        /// <summary>
        /// Always throws, in this order of preference: ComStatus code with parameter, ComStatus
        /// code alone, server message, and otherwise ErrorNotConnected.
        /// </summary>
        private void ThrowComException(Status cwsiStatus)
        {
            if (cwsiStatus.ComStatusCode.HasValue)
            {
                if (cwsiStatus.ComStatusParameter != null)
                {
                    throw new CommunicationException(cwsiStatus.ComStatusParameter, (DordaLixInterface.ComStatus)cwsiStatus.ComStatusCode);
                }
                else
                {
                    throw new CommunicationException((DordaLixInterface.ComStatus)cwsiStatus.ComStatusCode);
                }
            }
            else
            {
                if (!string.IsNullOrEmpty(cwsiStatus.Message))
                {
                    throw new CommunicationException(cwsiStatus.Message);
                }
                else
                {
                    throw new CommunicationException(DordaLixInterface.ComStatus.ErrorNotConnected);
                }
            }
        }
    }
}
