using System;
using System.IO;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading.Tasks;
using CalteRix;
using CwsiServer;
using ValleRo;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Xunit;

namespace Calibrator.Tests
{
    public class CwsiTests
    {
        /// <summary>
        /// The application's instrument services as far as the connection service path reads
        /// them: the current user. Any other call fails the test.
        /// </summary>
        private sealed class InstrumentServices : RealProxy
        {
            public InstrumentServices() : base(typeof(IInstrumentServices)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                if (call.MethodName != "GetCurrentUser")
                    throw new NotSupportedException(call.MethodName);
                var user = new ValleRo.RenleRo.User("tester", 1) { UserID = "tester", Supervisor = true };
                return new ReturnMessage(user, null, 0, call.LogicalCallContext, call);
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
    }
}
