using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Net.Sockets;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading.Tasks;
using CalteRix;
using CwsiServer;
using ValleRo;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Xunit;
using HttpStatusCode = Vellelia.CWSI.Domain.CommonApi.Entities.HttpStatusCode;
using IPAddress = System.Net.IPAddress;
using IPEndPoint = System.Net.IPEndPoint;

namespace Calibrator.Tests
{
    public class CwsiTests
    {
        /// <summary>
        /// The application's instrument services as far as the connection service path reads
        /// them: the current user and the application settings. Any other call fails the test.
        /// </summary>
        private sealed class InstrumentServices : RealProxy
        {
            public InstrumentServices() : base(typeof(IInstrumentServices)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                object answer;
                if (call.MethodName == "GetCurrentUser")
                    answer = new ValleRo.RenleRo.User("tester", 1) { UserID = "tester", Supervisor = true };
                else if (call.MethodName == "GetAppSettings")
                    answer = new ValtaRa.AppSettings();
                else
                    throw new NotSupportedException(call.MethodName);
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        /// <summary>
        /// The CWSI server as far as reading the result list goes: it reserves the device, which
        /// holds one instrument with no result yet. Any other call fails the test.
        /// </summary>
        private sealed class Server : RealProxy
        {
            public Server() : base(typeof(IConsumerClientAsync)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                var ok = new Status { Code = HttpStatusCode.Ok };
                object answer;
                switch (call.MethodName)
                {
                    case "ReserveCalibratorAsync":
                    case "SetCalibratorCommunicationAsync":
                        answer = Task.FromResult<ICWSIResponse>(new CWSIResponse(ok));
                        break;
                    case "GetCalibratorInstrumentListAsync":
                        var instruments = new InstrumentCollection();
                        instruments.Items.Add(new InstrumentCollectionItem { InstrumentId = "7f0d9a52-0000-4000-8000-000000000001", PositionId = "PT-101", DeviceId = "D-7", FunctionName = "Pressure" });
                        answer = Task.FromResult<ICWSIResponse<InstrumentCollection>>(new CWSIResponse<InstrumentCollection>(ok, instruments));
                        break;
                    default:
                        throw new NotSupportedException(call.MethodName);
                }
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        private static T Wait<T>(Task<T> task)
        {
            Assert.True(task.Wait(TimeSpan.FromSeconds(20)), "no answer from the CWSI stand-in");
            return task.Result;
        }

        [Fact]
        public void SendWindowsServiceSettingsReachTheServiceAndListItsDeviceAndCalibrators()
        {
            var devices = CwsiServerStandIn.LoadDevices(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.xml"));
            // A calibrator always reports its family; the device list filter reads it.
            devices.Items[0].CalibratorFamily = "Loopback";
            using (var server = new CwsiServerStandIn("127.0.0.1", 0, new[] { "cwsi" }, devices))
            {
                server.Start();
                var settings = new ServiceConnectionSettings { Server = "127.0.0.1", Port = server.Port, SecureConnection = false, Timeout = 20, ReconnectAttempts = 1, ReconnectTimeout = 1 };
                var configuration = new CWSIClientConfiguration(settings, "tester");
                Assert.Equal("ws://127.0.0.1:" + server.Port, configuration.Location);

                var options = new VeltaRia.TOptions((EvdatixProtnInt.License)null);
                var services = (IInstrumentServices)new InstrumentServices().GetTransparentProxy();
                var cwsi = new TeldaBex.CWSI(configuration, services, null, options, null);
                cwsi.TimeoutInSeconds = 20;

                var clients = Wait(cwsi.GetServerClientListAsync());
                Assert.Equal(HttpStatusCode.Ok, clients.Status.Code);
                var device = Assert.Single(clients.DtoResult.Clients);

                var calibrators = Wait(cwsi.GetCalibratorInfoListAsync(device.ClientId, options));
                var calibrator = Assert.Single(calibrators);
                Assert.Equal(devices.Items[0].SerialNumber, calibrator.CalSerialNumber);
            }
        }

        [Fact]
        public void ARefusedConnectionEndsPromptlyWithTheProgramsOwnMessage()
        {
            // A loopback port that was free a moment ago: nothing listens on it.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            var settings = new ServiceConnectionSettings { Server = "127.0.0.1", Port = port, SecureConnection = false, Timeout = 180, ReconnectAttempts = 1, ReconnectTimeout = 1 };
            var options = new VeltaRia.TOptions((EvdatixProtnInt.License)null);
            var cwsi = new TeldaBex.CWSI(new CWSIClientConfiguration(settings, "tester"), (IInstrumentServices)new InstrumentServices().GetTransparentProxy(), null, options, null);
            cwsi.TimeoutInSeconds = settings.Timeout;

            var clock = Stopwatch.StartNew();
            var clients = Wait(cwsi.GetServerClientListAsync());

            Assert.True(clock.Elapsed < TimeSpan.FromSeconds(10), clock.Elapsed.ToString());
            Assert.Equal(HttpStatusCode.NotFound, clients.Status.Code);
            Assert.Equal("Could not make the connection. Please check configuration.", clients.Status.Message);
            Assert.Null(clients.DtoResult);
        }

        [Fact]
        public void ReadListsAnInstrumentWithoutResultsAsAZeroCountItem()
        {
            var settings = new ServiceConnectionSettings { Server = "127.0.0.1", Port = 1, SecureConnection = false, Timeout = 20 };
            var options = new VeltaRia.TOptions((EvdatixProtnInt.License)null);
            var cwsi = new TeldaBex.CWSI(new CWSIClientConfiguration(settings, "tester"), (IInstrumentServices)new InstrumentServices().GetTransparentProxy(), null, options, null);
            typeof(TeldaBex.CWSI).GetField("_consumerClient", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(cwsi, new Server().GetTransparentProxy());
            cwsi.SelectedDevice = new TeldaBex.CWSICalibratorListItem("cal-1", null, "Maker", "M1", "SN1", null);

            var list = Wait(cwsi.GetResultsList(Guid.NewGuid()));

            var item = Assert.Single(list);
            Assert.Equal(("PT-101", "D-7", "Pressure", 0, 0), (item.PositionID, item.DeviceID, item.FunctionName, item.AsFoundResultCount, item.AsLeftResultCount));
            Assert.Equal("7f0d9a52-0000-4000-8000-000000000001", item.InstrumentId);
        }
    }
}
