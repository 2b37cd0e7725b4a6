// Stand-in for the CWSI web socket server (the calibrator synchronization service), which is not
// to be had here. It is no rebuilt server: it accepts the web socket handshake on loopback, pushes
// the first ConnectCb, answers the client list, relays client-to-client messages, and plays one
// device client whose calibrators, instruments and results come from Devices.xml (Devices.cs); it
// answers the calls a consumer makes of a device and keeps what is sent. Messages use the framing of
// ProtobufNetSerializer and the contracts of Vellelia.CWSI.Domain.CommonApi.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Xml.Serialization;
using Vellelia.CWSI.Domain.ClientApi.Assembly;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Assembly;
using Vellelia.CWSI.Infrastructure.Configuration.CustomSections;
using Vellelia.CWSI.Infrastructure.Configuration.Utilities;
using Vellelia.CWSI.Infrastructure.Serialization;
using File = System.IO.File;
using HttpStatusCode = Vellelia.CWSI.Domain.CommonApi.Entities.HttpStatusCode;

namespace CwsiServer
{
    public sealed class CwsiServerStandIn : IDisposable
    {
        private const string WebSocketGuid = "258EAFA5-E914-47DA-95CA-C5AB0DC85B11";

        /// <summary>
        /// Every message is packed with the server API version of the common API assembly.
        /// </summary>
        private static readonly byte ServerApiVersion =
            AssemblyAttributeResolver<ServerApiVersionAttribute>.GetAttributeFromAssembly(typeof(ServerApiVersionAttribute).Assembly).Version;

        private readonly TcpListener _listener;
        private readonly string[] _subprotocols;
        private readonly Devices _devices;
        private readonly List<Connection> _connections = new List<Connection>();
        private Thread _acceptThread;
        private volatile bool _stopping;

        /// <summary>
        /// The device client that answers for the calibrators of Devices.xml.
        /// </summary>
        public Client Device { get; }

        public int Port => ((IPEndPoint)_listener.LocalEndpoint).Port;

        public CwsiServerStandIn(string address, int port, IEnumerable<string> subprotocols, Devices devices)
        {
            _listener = new TcpListener(IPAddress.Parse(address), port);
            _subprotocols = subprotocols.ToArray();
            _devices = devices;
            Device = new Client { ClientId = Guid.NewGuid(), ClientType = ClientType.Calibrator, Description = "CWSI stand-in device", IsSecretRequired = false };
        }

        /// <summary>
        /// Built from the CWSIServer section of the configuration file and Devices.xml beside it.
        /// </summary>
        public static CwsiServerStandIn FromConfiguration()
        {
            var settings = ServerConfiguration.Settings;
            var devicesFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.xml");
            return new CwsiServerStandIn(settings.Location.Address, settings.Location.Port,
                settings.Subprotocols.Cast<Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements.SubprotocolElement>().Select(s => s.Name),
                LoadDevices(devicesFile));
        }

        public static Devices LoadDevices(string fileName)
        {
            using (var stream = File.OpenRead(fileName))
            {
                var devices = (Devices)new XmlSerializer(typeof(Devices)).Deserialize(stream);
                foreach (var calibrator in devices.Calibrators)
                    if (calibrator.Info.Reserved == true) calibrator.ReservedBy = Guid.NewGuid();
                return devices;
            }
        }

        public void Start()
        {
            _listener.Start();
            _acceptThread = new Thread(AcceptLoop) { IsBackground = true, Name = "CWSI stand-in" };
            _acceptThread.Start();
        }

        public void Stop()
        {
            _stopping = true;
            _listener.Stop();
            lock (_connections)
            {
                foreach (var connection in _connections.ToArray()) connection.Socket.Close();
            }
        }

        public void Dispose() => Stop();

        private void AcceptLoop()
        {
            while (!_stopping)
            {
                TcpClient socket;
                try { socket = _listener.AcceptTcpClient(); }
                catch (SocketException) { return; }
                catch (ObjectDisposedException) { return; }
                new Thread(() => Serve(socket)) { IsBackground = true }.Start();
            }
        }

        private void Serve(TcpClient socket)
        {
            Connection connection = null;
            try
            {
                var stream = socket.GetStream();
                var headers = ReadHandshake(stream);
                if (headers == null) return;
                connection = Accept(socket, stream, headers);
                if (connection == null) return;

                // The first message a client gets describes the client itself.
                var connectMetadata = new MessageMetadata
                {
                    ServerMethod = ServerMethod.ConnectCb,
                    SourceGuid = Guid.Empty,
                    DestinationGuid = connection.Client.ClientId,
                    Status = new Status { Code = HttpStatusCode.Ok }
                };
                var clientList = new ClientList();
                clientList.Clients.Add(connection.Client);
                connection.Send(connection.Serializer.PackMessage(connectMetadata, clientList));

                byte[] message;
                while ((message = connection.ReadMessage()) != null)
                {
                    Dispatch(connection, message);
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            finally
            {
                if (connection != null) lock (_connections) _connections.Remove(connection);
                // A client that goes away holds no calibrator any longer.
                if (connection != null)
                    foreach (var calibrator in _devices.Calibrators)
                        lock (calibrator) if (calibrator.ReservedBy == connection.Client.ClientId) calibrator.ReservedBy = null;
                socket.Close();
            }
        }

        private static Dictionary<string, string> ReadHandshake(NetworkStream stream)
        {
            var bytes = new List<byte>();
            while (bytes.Count < 4 || bytes[bytes.Count - 4] != '\r' || bytes[bytes.Count - 3] != '\n' || bytes[bytes.Count - 2] != '\r' || bytes[bytes.Count - 1] != '\n')
            {
                var b = stream.ReadByte();
                if (b < 0) return null;
                bytes.Add((byte)b);
            }
            var lines = Encoding.ASCII.GetString(bytes.ToArray()).Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            var headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (var line in lines.Skip(1))
            {
                var colon = line.IndexOf(':');
                if (colon > 0) headers[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
            }
            return headers;
        }

        private Connection Accept(TcpClient socket, NetworkStream stream, Dictionary<string, string> headers)
        {
            if (!headers.TryGetValue("Sec-WebSocket-Key", out var key))
            {
                var refusal = Encoding.ASCII.GetBytes("HTTP/1.1 400 Bad Request\r\nConnection: close\r\n\r\n");
                stream.Write(refusal, 0, refusal.Length);
                return null;
            }

            string accept;
            using (var sha1 = SHA1.Create())
            {
                accept = Convert.ToBase64String(sha1.ComputeHash(Encoding.ASCII.GetBytes(key + WebSocketGuid)));
            }
            var response = new StringBuilder("HTTP/1.1 101 Switching Protocols\r\nUpgrade: websocket\r\nConnection: Upgrade\r\n");
            response.Append("Sec-WebSocket-Accept: ").Append(accept).Append("\r\n");
            if (headers.TryGetValue("Sec-WebSocket-Protocol", out var requested))
            {
                var protocol = requested.Split(',').Select(p => p.Trim()).FirstOrDefault(p => _subprotocols.Contains(p, StringComparer.OrdinalIgnoreCase));
                if (protocol != null) response.Append("Sec-WebSocket-Protocol: ").Append(protocol).Append("\r\n");
            }
            response.Append("\r\n");
            var responseBytes = Encoding.ASCII.GetBytes(response.ToString());
            stream.Write(responseBytes, 0, responseBytes.Length);

            // A reconnecting client names its earlier id in the Guid header.
            var client = new Client
            {
                ClientId = headers.TryGetValue(HandshakeHeaders.Guid, out var id) && Guid.TryParse(id, out var guid) ? guid : Guid.NewGuid(),
                ClientType = headers.TryGetValue(HandshakeHeaders.ClientType, out var type) && Enum.TryParse(type, true, out ClientType clientType) ? clientType : ClientType.Undefined,
                Description = headers.TryGetValue(HandshakeHeaders.Description, out var description) ? description : null,
                UserId = headers.TryGetValue(HandshakeHeaders.UserName, out var userName) ? userName : null,
                IsSecretRequired = headers.TryGetValue(HandshakeHeaders.Secret, out var secret) && !string.IsNullOrEmpty(secret)
            };
            var connection = new Connection(socket, stream, client, new ProtobufNetSerializer(ServerApiVersion));
            lock (_connections) _connections.Add(connection);
            return connection;
        }

        private void Dispatch(Connection sender, byte[] message)
        {
            var metadata = sender.Serializer.GetMessageMetadata(message);

            if (metadata.ServerMethod == ServerMethod.GetServerClientList)
            {
                var request = sender.Serializer.GetPayload<ClientListRequest>(message) ?? new ClientListRequest();
                var clients = new ClientList();
                clients.Clients.AddRange(KnownClients().Where(c => Matches(c, request)));
                var reply = new MessageMetadata
                {
                    ServerMethod = ServerMethod.GetServerClientListCb,
                    SourceGuid = Guid.Empty,
                    DestinationGuid = sender.Client.ClientId,
                    SequenceNumber = metadata.SequenceNumber,
                    Status = new Status { Code = HttpStatusCode.Ok }
                };
                sender.Send(sender.Serializer.PackMessage(reply, clients));
                return;
            }

            if (metadata.ClientMethod == ClientMethod.UndefinedClientMethod) return;

            // Client-to-client calls go to their destination as they are.
            var destination = metadata.DestinationGuid;
            Connection target;
            lock (_connections) target = _connections.FirstOrDefault(c => c.Client.ClientId == destination);
            if (target != null)
            {
                target.Send(message);
                return;
            }

            metadata.BounceBack();
            metadata.SetCallbackForClientErrorReturn();
            if (destination == Device.ClientId)
            {
                AnswerAsDevice(sender, metadata, message);
                return;
            }
            metadata.Status = new Status { Code = HttpStatusCode.NotFound, Message = "The destination client is not connected." };
            sender.Send(sender.Serializer.PackNoPayloadMessage(metadata));
        }

        /// <summary>
        /// Repeat phases as the client API numbers them.
        /// </summary>
        private const int AsFound = 1, AsLeft = 2, AsBoth = 3;

        /// <summary>
        /// The device answers for the calibrators of Devices.xml: it describes itself and them,
        /// lets one consumer at a time reserve a calibrator, keeps what is sent to it and lists
        /// the instruments back with their results. Any other call is answered as not
        /// implemented, so that no caller waits for ever.
        /// </summary>
        private void AnswerAsDevice(Connection sender, MessageMetadata reply, byte[] request)
        {
            reply.Status = new Status { Code = HttpStatusCode.Ok };
            object payload = null;
            var calibrator = _devices.Calibrators.FirstOrDefault(c => c.Info.CalibratorId == reply.CalibratorId);
            if (reply.ClientMethod == ClientMethod.GetClientInfoCb)
            {
                var info = new ClientInfo { Name = Device.Description };
                info.Api.Add(ServerApiVersion.ToString());
                info.Dto.Add(AssemblyAttributeResolver<ClientApiVersionAttribute>.GetAttributeFromAssembly(typeof(ClientApiVersionAttribute).Assembly).Version);
                payload = info;
            }
            else if (reply.ClientMethod == ClientMethod.GetCalibratorInfoListCb)
            {
                payload = _devices.InfoList();
            }
            else if (calibrator == null)
            {
                reply.Status = new Status { Code = HttpStatusCode.NotFound, Message = "No such calibrator." };
            }
            else
            {
                lock (calibrator) payload = AnswerForCalibrator(calibrator, sender.Serializer, reply, request);
            }
            sender.Send(payload == null ? sender.Serializer.PackNoPayloadMessage(reply) : sender.Serializer.PackMessage(reply, payload));
        }

        private static object AnswerForCalibrator(DeviceCalibrator calibrator, ProtobufNetSerializer serializer, MessageMetadata reply, byte[] request)
        {
            var consumer = reply.DestinationGuid;
            Instrument instrument;
            switch (reply.ClientMethod)
            {
                case ClientMethod.GetCalibratorInfoCb:
                    var item = calibrator.Info;
                    return new CalibratorInfo { CalibratorId = item.CalibratorId, Manufacturer = item.Manufacturer, Model = item.Model, SerialNumber = item.SerialNumber, Reserved = calibrator.ReservedBy != null };
                case ClientMethod.ReserveCalibratorCb:
                    if (calibrator.ReservedBy != null && calibrator.ReservedBy != consumer)
                        return Fail(reply, HttpStatusCode.Conflict, "The calibrator is reserved by another client.");
                    calibrator.ReservedBy = consumer;
                    return null;
                case ClientMethod.ReleaseCalibratorCb:
                    if (calibrator.ReservedBy != null && calibrator.ReservedBy != consumer)
                        return Fail(reply, HttpStatusCode.Conflict, "The calibrator is reserved by another client.");
                    calibrator.ReservedBy = null;
                    return null;
                case ClientMethod.SetCalibratorCommunicationCb:
                    calibrator.Communication = serializer.GetPayload<Communication>(request);
                    return null;
                case ClientMethod.SetCalibratorDatabaseInfoCb:
                    calibrator.DatabaseInfo = serializer.GetPayload<DatabaseInfo>(request);
                    return null;
                case ClientMethod.UpdateCalibratorUserListCb:
                    calibrator.Users = serializer.GetPayload<UserCollection>(request) ?? new UserCollection();
                    return null;
                case ClientMethod.UpdateCalibratorReferenceListCb:
                    calibrator.References = serializer.GetPayload<ReferenceCollection>(request) ?? new ReferenceCollection();
                    return null;
                case ClientMethod.RefreshCalibratorInstrumentListCb:
                    // The list is always read from what the calibrator holds: nothing to refresh.
                    return null;
                case ClientMethod.GetCalibratorInstrumentListCb:
                    var list = new InstrumentCollection();
                    list.Items.AddRange(calibrator.Instruments.Select(i => ListItem(calibrator, i)));
                    return list;
                case ClientMethod.AddCalibratorInstrumentCb:
                    instrument = serializer.GetPayload<Instrument>(request);
                    if (instrument == null) return Fail(reply, HttpStatusCode.BadRequest, "No instrument sent.");
                    instrument.InstrumentId = Guid.NewGuid().ToString();
                    calibrator.Instruments.Add(instrument);
                    return ListItem(calibrator, instrument);
                case ClientMethod.UpdateCalibratorInstrumentCb:
                    var index = calibrator.Instruments.FindIndex(i => i.InstrumentId == reply.InstrumentId);
                    instrument = serializer.GetPayload<Instrument>(request);
                    if (index < 0 || instrument == null) return Fail(reply, HttpStatusCode.NotFound, "No such instrument.");
                    instrument.InstrumentId = reply.InstrumentId;
                    calibrator.Instruments[index] = instrument;
                    return null;
                case ClientMethod.DeleteCalibratorInstrumentCb:
                    if (calibrator.Instruments.RemoveAll(i => i.InstrumentId == reply.InstrumentId) == 0)
                        return Fail(reply, HttpStatusCode.NotFound, "No such instrument.");
                    calibrator.Results.RemoveAll(r => r.Instrument?.InstrumentId == reply.InstrumentId);
                    return null;
                case ClientMethod.DoesCalibratorInstrumentExistCb:
                    return Matching(calibrator, serializer.GetPayload<Instrument>(request)) ?? Fail(reply, HttpStatusCode.NotFound, "No such instrument.");
                case ClientMethod.DoesCalibratorInstrumentWithResultExistCb:
                    instrument = Matching(calibrator, serializer.GetPayload<Instrument>(request));
                    return instrument != null && calibrator.Results.Any(r => r.Instrument?.InstrumentId == instrument.InstrumentId)
                        ? null : Fail(reply, HttpStatusCode.NotFound, "No such instrument with results.");
                case ClientMethod.GetCalibratorResultCb:
                    var held = calibrator.Results.FirstOrDefault(r => r.ResultId == reply.ResultId);
                    if (held == null) return Fail(reply, HttpStatusCode.NotFound, "No such result.");
                    var result = new Result { ResultId = held.ResultId, Instrument = calibrator.Instruments.FirstOrDefault(i => i.InstrumentId == held.Instrument?.InstrumentId) };
                    result.Repeats.AddRange(held.Repeats);
                    return result;
                default:
                    return Fail(reply, HttpStatusCode.NotImplemented, "The CWSI stand-in device does not serve this call.");
            }
        }

        private static object Fail(MessageMetadata reply, HttpStatusCode code, string message)
        {
            reply.Status = new Status { Code = code, Message = message };
            return null;
        }

        /// <summary>
        /// The instrument held for the same position, device and function, or null.
        /// </summary>
        private static Instrument Matching(DeviceCalibrator calibrator, Instrument wanted)
        {
            var key = wanted?.InstrumentBase;
            if (key == null) return null;
            return calibrator.Instruments.FirstOrDefault(i => i.InstrumentBase != null && i.InstrumentBase.PositionId == key.PositionId
                && i.InstrumentBase.DeviceId == key.DeviceId && i.InstrumentBase.FunctionNumber == key.FunctionNumber);
        }

        /// <summary>
        /// The list entry of an instrument, with a summary of each of its results. The instrument
        /// id serves as its key.
        /// </summary>
        private static InstrumentCollectionItem ListItem(DeviceCalibrator calibrator, Instrument instrument)
        {
            var instrumentBase = instrument.InstrumentBase ?? new InstrumentBase();
            var item = new InstrumentCollectionItem { InstrumentId = instrument.InstrumentId, InstrumentKey = instrument.InstrumentId, PositionId = instrumentBase.PositionId, DeviceId = instrumentBase.DeviceId, FunctionName = instrumentBase.FunctionName, PositionPath = instrumentBase.PositionPath };
            foreach (var result in calibrator.Results.Where(r => r.Instrument?.InstrumentId == instrument.InstrumentId))
            {
                item.Results.Add(new ResultCollectionItem
                {
                    ResultId = result.ResultId, PositionId = instrumentBase.PositionId, DeviceId = instrumentBase.DeviceId, FunctionName = instrumentBase.FunctionName, PositionPath = instrumentBase.PositionPath,
                    AsFound = result.Repeats.Count(r => r.Phase == AsFound || r.Phase == AsBoth),
                    AsLeft = result.Repeats.Count(r => r.Phase == AsLeft || r.Phase == AsBoth),
                    CalibrationDate = result.Repeats.Select(r => r.CalibrationDate).FirstOrDefault(),
                    // The stand-in keeps no instrument versions: each result is of the instrument as held.
                    InstrumentVersion = new InstrumentVersion { Version = 1, IsOriginal = true }
                });
            }
            return item;
        }

        private IEnumerable<Client> KnownClients()
        {
            lock (_connections) return _connections.Select(c => c.Client).Concat(new[] { Device }).ToList();
        }

        private static bool Matches(Client client, ClientListRequest request)
        {
            var typeMatches = request.ClientType == ClientType.Undefined || request.ClientType == ClientType.All || client.ClientType == request.ClientType;
            var userMatches = request.UserId == null || client.UserId == null || client.UserId == request.UserId;
            return typeMatches && userMatches;
        }

        /// <summary>
        /// One web socket connection: reads masked client frames, writes unmasked server frames.
        /// </summary>
        private sealed class Connection
        {
            private readonly NetworkStream _stream;
            private readonly object _sendLock = new object();

            public Connection(TcpClient socket, NetworkStream stream, Client client, ProtobufNetSerializer serializer)
            {
                Socket = socket;
                _stream = stream;
                Client = client;
                Serializer = serializer;
            }

            public TcpClient Socket { get; }
            public Client Client { get; }
            public ProtobufNetSerializer Serializer { get; }

            /// <summary>
            /// The next whole binary or text message, or null when the client closes.
            /// </summary>
            public byte[] ReadMessage()
            {
                var message = new MemoryStream();
                while (true)
                {
                    var head = ReadExactly(2);
                    var fin = (head[0] & 0x80) != 0;
                    var opcode = head[0] & 0x0F;
                    long length = head[1] & 0x7F;
                    if (length == 126) length = (ReadExactly(1)[0] << 8) | ReadExactly(1)[0];
                    else if (length == 127) length = ReadExactly(8).Aggregate(0L, (total, b) => (total << 8) | b);
                    var mask = (head[1] & 0x80) != 0 ? ReadExactly(4) : null;
                    var payload = ReadExactly((int)length);
                    if (mask != null) for (var i = 0; i < payload.Length; i++) payload[i] ^= mask[i % 4];

                    switch (opcode)
                    {
                        case 0x8:
                            Write(0x8, payload);
                            return null;
                        case 0x9:
                            Write(0xA, payload);
                            continue;
                        case 0xA:
                            continue;
                    }
                    message.Write(payload, 0, payload.Length);
                    if (fin) return message.ToArray();
                }
            }

            public void Send(byte[] message) => Write(0x2, message);

            private void Write(int opcode, byte[] payload)
            {
                var frame = new MemoryStream();
                frame.WriteByte((byte)(0x80 | opcode));
                if (payload.Length < 126) frame.WriteByte((byte)payload.Length);
                else if (payload.Length <= ushort.MaxValue)
                {
                    frame.WriteByte(126);
                    frame.WriteByte((byte)(payload.Length >> 8));
                    frame.WriteByte((byte)payload.Length);
                }
                else
                {
                    frame.WriteByte(127);
                    for (var shift = 56; shift >= 0; shift -= 8) frame.WriteByte((byte)((long)payload.Length >> shift));
                }
                frame.Write(payload, 0, payload.Length);
                var bytes = frame.ToArray();
                lock (_sendLock) _stream.Write(bytes, 0, bytes.Length);
            }

            private byte[] ReadExactly(int count)
            {
                var buffer = new byte[count];
                var read = 0;
                while (read < count)
                {
                    var n = _stream.Read(buffer, read, count - read);
                    if (n == 0) throw new IOException("The client closed the connection.");
                    read += n;
                }
                return buffer;
            }
        }
    }
}
