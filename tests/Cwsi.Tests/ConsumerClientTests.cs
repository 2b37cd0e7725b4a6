/*
 * Runs a ConsumerClient against a CWSI server started inside the test process on the loopback
 * address, with its devices loaded from Devices.xml beside the test assembly. Each test starts the
 * server, builds the client from ClientSettings that point at the port the server reports, and
 * connects. It then checks answers to client-list and calibrator requests against the device data
 * the server was given. Every call is awaited through Wait, so a request that never gets an answer
 * fails the test after 20 seconds instead of blocking the run.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using CwsiServer;
using Vellelia.CWSI.Clients.Consumer;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Xunit;

namespace Cwsi.Tests
{
    public class ConsumerClientTests
    {
        /// <summary>
        /// Client settings as the program gives them: the server location, the subprotocol and the
        /// handshake headers that name this client.
        /// </summary>
        private sealed class ClientSettings : ICWSIClientConfiguration
        {
            /// <summary>
            /// The port is known only from the started server. The custom headers carry the user
            /// name and client type that the connect test later reads back from ConnectionInfo.
            /// </summary>
            public ClientSettings(int port)
            {
                Location = "ws://127.0.0.1:" + port;
                CustomHeaders = new List<KeyValuePair<string, string>>
                {
                    new KeyValuePair<string, string>("UserName", "tester"),
                    new KeyValuePair<string, string>("ClientType", "Elvilix"),
                    new KeyValuePair<string, string>("Description", "ELVILIX CWSI"),
                    new KeyValuePair<string, string>("ServerApiVersion", "1"),
                    new KeyValuePair<string, string>("Secret", "")
                };
            }

            public string Location { get; }
            public string SubProtocol => "cwsi";
            public List<KeyValuePair<string, string>> CustomHeaders { get; }
            public string Secret => "";
            public byte ServerApiVersion => 1;
            public string ClientApiVersion => "1.0";
            public int ReconnectAttempts => 1;
            public int ReconnectTimeout => 1;
        }

        /// <summary>
        /// Task.Wait returns false on timeout, which fails the assertion with its message. A
        /// faulted task makes Wait throw an AggregateException instead, so a failed call also ends
        /// the test here. Result is read only once the task has completed.
        /// </summary>
        private static T Wait<T>(Task<T> task)
        {
            Assert.True(task.Wait(TimeSpan.FromSeconds(20)), "no answer from the CWSI stand-in");
            return task.Result;
        }

        [Fact]
        public void ConsumerConnectsListsClientsAndGetsTheDevicesCalibrators()
        {
            var devices = CwsiServerStandIn.LoadDevices(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.xml"));
            // Port 0 is passed in, and the client is built only after Start, from server.Port, the
            // port the running server reports.
            using (var server = new CwsiServerStandIn("127.0.0.1", 0, new[] { "cwsi" }, devices))
            {
                server.Start();
                using (var client = new ConsumerClient(new ClientSettings(server.Port)))
                {
                    var status = Wait(client.ConnectAsync());
                    Assert.Equal(HttpStatusCode.Ok, status.Code);
                    // The user name and client type come back from the UserName and ClientType
                    // handshake headers set in ClientSettings.
                    Assert.Equal("tester", client.ConnectionInfo.UserName);
                    Assert.Equal(ClientType.Elvilix, client.ConnectionInfo.ClientType);

                    // Filtering on the calibrator client type must leave exactly one client, the
                    // server's device, whose id is then used to ask for its calibrators.
                    var clients = Wait(client.GetServerClientListAsync(new ClientListRequest { ClientType = ClientType.Calibrator, UserId = "tester" }));
                    var device = Assert.Single(clients.Clients);
                    Assert.Equal(server.Device.ClientId, device.ClientId);

                    // That device's list must hold a single calibrator whose serial number matches
                    // the first calibrator read from Devices.xml.
                    var calibrators = Wait(client.GetCalibratorInfoListAsync(device.ClientId, ""));
                    Assert.Equal(HttpStatusCode.Ok, calibrators.Status.Code);
                    var calibrator = Assert.Single(calibrators.DtoResult.Items);
                    Assert.Equal(devices.Calibrators[0].Info.SerialNumber, calibrator.SerialNumber);

                    client.Shutdown();
                }
            }
        }

        [Fact]
        public void TwoPendingCallsOfOneOperationEachGetTheirOwnAnswer()
        {
            var devices = CwsiServerStandIn.LoadDevices(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.xml"));
            using (var server = new CwsiServerStandIn("127.0.0.1", 0, new[] { "cwsi" }, devices))
            {
                server.Start();
                using (var client = new ConsumerClient(new ClientSettings(server.Port)))
                {
                    Wait(client.ConnectAsync());
                    // The known id is the first calibrator from Devices.xml. The other id names no
                    // calibrator the server holds.
                    var calibratorId = devices.Calibrators[0].Info.CalibratorId;

                    // Both requests are out before either answer comes back.
                    var unknown = client.GetCalibratorInfoAsync(server.Device.ClientId, "", "no-such-calibrator");
                    var known = client.GetCalibratorInfoAsync(server.Device.ClientId, "", calibratorId);

                    // Each task is checked against its own id: NotFound for the unknown one, and
                    // Ok with the same CalibratorId for the known one.
                    Assert.Equal(HttpStatusCode.NotFound, Wait(unknown).Status.Code);
                    var info = Wait(known);
                    Assert.Equal(HttpStatusCode.Ok, info.Status.Code);
                    Assert.Equal(calibratorId, info.DtoResult.CalibratorId);

                    // The same for two client lists asked for with different filters.
                    var calibrators = client.GetServerClientListAsync(new ClientListRequest { ClientType = ClientType.Calibrator });
                    var consumers = client.GetServerClientListAsync(new ClientListRequest { ClientType = ClientType.Elvilix });
                    // The calibrator filter must return only the server's device, and the consumer
                    // filter only this client, whose id is read from ConnectionInfo after
                    // connecting.
                    Assert.Equal(server.Device.ClientId, Assert.Single(Wait(calibrators).Clients).ClientId);
                    Assert.Equal(client.ConnectionInfo.ClientId, Assert.Single(Wait(consumers).Clients).ClientId);

                    client.Shutdown();
                }
            }
        }
    }
}
