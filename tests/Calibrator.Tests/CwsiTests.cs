/*
 * Integration tests that drive TeldaBex.CWSI against a CwsiServerStandIn started on the loopback
 * address. The CWSI client gets two helpers: a RealProxy for IInstrumentServices that answers only
 * the current user and the application settings, and an ICommonInterfaceUser that records shown
 * messages and send statuses. Each test starts its own server and connects to it. It then runs
 * Detect, which yields the device id and sets SelectedDevice, so Detect must come before the send,
 * list, remove or receive calls. SendTwo adds two transmitter procedures that the later tests list
 * back, remove or pair with event results.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading.Tasks;
using System.Windows.Forms;
using CalteRix;
using CwsiServer;
using TeldaBex;
using ValleRo;
using ValtaRa;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Xunit;
using Constants = ValtaRa.Constants;
using Range = ValtaRa.Range;
using Helpers = CalteRix.Helpers;

namespace Calibrator.Tests
{
    public class CwsiTests
    {
        /// <summary>
        /// The application's instrument services as far as the connection service paths read
        /// them: the current user (a supervisor) and the application settings. Any other call
        /// answers its return type's default.
        /// </summary>
        private sealed class InstrumentServices : RealProxy
        {
            /// <summary>
            /// Passing the interface type lets GetTransparentProxy return an object that can be
            /// cast to IInstrumentServices, with every call on it routed to Invoke below.
            /// </summary>
            public InstrumentServices() : base(typeof(IInstrumentServices)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                var returns = ((MethodInfo)call.MethodBase).ReturnType;
                // The default answer is a zeroed instance for value types, such as false for a
                // bool method, and null for void or reference returns.
                object answer = returns.IsValueType && returns != typeof(void) ? Activator.CreateInstance(returns) : null;
                // Calls are matched by method name only, so every overload with one of these names
                // gets the same answer.
                if (call.MethodName == "GetCurrentUser")
                    answer = new ValleRo.RenleRo.User("tester", 1) { UserID = "tester", Supervisor = true };
                else if (call.MethodName == "GetAppSettings")
                    answer = new AppSettings { PlantSeparator = '.' };
                // The reply carries no out arguments (null array, count 0), and passing the call
                // back ties the reply to that call.
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        /// <summary>
        /// The send and receive windows as CWSI reports to them: overwrites are confirmed, and
        /// every message shown and send status is kept.
        /// </summary>
        private sealed class User : ICommonInterfaceUser
        {
            /// <summary>
            /// Only the message text is kept, so tests can join the list with " | " and compare it
            /// with "" to assert that nothing was shown, while a failure prints every message.
            /// </summary>
            public readonly List<string> Messages = new List<string>();
            /// <summary>
            /// One entry per SendStatus call, in call order, so two successful sends give { true,
            /// true }.
            /// </summary>
            public readonly List<bool> Sent = new List<bool>();
            public void CommonInterface_StartSending() { }
            public void CommonInterface_SendStatus(CalnProcedure calnProcedure, int index, bool success) { Sent.Add(success); }
            public void CommonInterface_StartReceiving() { }
            public void CommonInterface_ReceiveStatus(EventResult eventResult, int index, bool success) { }
            public void CommonInterface_EndProcess() { }
            public DialogResult ShowBxMessageBox(string caption) { return DialogResult.Yes; }
            /// <summary>
            /// Answers OK whatever buttons are offered, so a shown message never stops the flow; it
            /// only gets recorded.
            /// </summary>
            public DialogResult ShowMessageBox(string message, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { Messages.Add(message); return DialogResult.OK; }
        }

        /// <summary>
        /// Blocks for at most 20 seconds and fails the test rather than hanging; a faulted task
        /// rethrows through Result.
        /// </summary>
        private static T Wait<T>(Task<T> task)
        {
            Assert.True(task.Wait(TimeSpan.FromSeconds(20)), "no answer from the CWSI stand-in");
            return task.Result;
        }

        private static CwsiServerStandIn StartServer()
        {
            // Port 0 lets the operating system pick a free port, which Connect reads back from
            // server.Port; the device list is loaded from Devices.xml in the test output
            // directory.
            var server = new CwsiServerStandIn("127.0.0.1", 0, new[] { "cwsi" }, CwsiServerStandIn.LoadDevices(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Devices.xml")));
            // The server must be listening before Connect and Detect send their first request.
            server.Start();
            return server;
        }

        private static TeldaBex.CWSI Connect(CwsiServerStandIn server, User user, out CWSIClientConfiguration configuration)
        {
            // Plain, non-secure connection to the local server; the 20-second timeout matches
            // Wait, and a single reconnect attempt keeps failures quick.
            var settings = new ServiceConnectionSettings { Server = "127.0.0.1", Port = server.Port, SecureConnection = false, Timeout = 20, ReconnectAttempts = 1, ReconnectTimeout = 1 };
            configuration = new CWSIClientConfiguration(settings, "tester");
            var services = (IInstrumentServices)new InstrumentServices().GetTransparentProxy();
            var database = new ValtaRa.Database { Name = "Plant", Guid = Guid.NewGuid() };
            // The services proxy, the recording user and a fresh plant database are handed to the
            // client; the license passed to TOptions is null.
            var cwsi = new TeldaBex.CWSI(configuration, services, user, new VeltaRia.TOptions((EvdatixProtnInt.License)null), database);
            cwsi.TimeoutInSeconds = 20;
            return cwsi;
        }

        /// <summary>
        /// Detection as frmCalDetect runs it: the device client of the server list, its client
        /// info, its calibrators, then the chosen calibrator's details.
        /// </summary>
        private static CalibratorEx Detect(TeldaBex.CWSI cwsi, CWSIClientConfiguration configuration, out Guid device)
        {
            // First step of detection: the server must answer OK with its client list.
            var clients = Wait(cwsi.GetServerClientListAsync());
            Assert.Equal(HttpStatusCode.Ok, clients.Status.Code);
            // Assert.Single fails if the server lists no client or several; the one client's id
            // becomes the device id returned through the out parameter.
            device = Assert.Single(clients.DtoResult.Clients).ClientId;

            var info = Wait(cwsi.GetClientInfo(device, null));
            // Both version checks must hold: the DTO version against the configuration's client
            // API version, and the API version against Helpers.GetElvilixCwsiApiVersion.
            Assert.True(Helpers.ClientCwsiDtoVersionSameThatElvilix(configuration.ClientApiVersion, info.Dto));
            Assert.True(Helpers.ClientCwsiApiVersionSameThatElvilix(Helpers.GetElvilixCwsiApiVersion(), info.Api));

            // Exactly one calibrator is expected on the device.
            var calibrator = Assert.Single(Wait(cwsi.GetCalibratorInfoListAsync(device, new VeltaRia.TOptions((EvdatixProtnInt.License)null))));
            cwsi.SelectedDevice = calibrator;
            // The returned CalibratorEx holds the details the tests check, such as serial number
            // and manufacturer.
            return Wait(cwsi.GetCalibratorInfoAsync(device));
        }

        // A 0..10 bar pressure transmitter with a linear 4..20 mA output, points at 0, 50 and 100 %.
        private static CalnProcedureXmtr Transmitter(string position, string device, int dbCode)
        {
            var function = new InstrumentFunction(1);
            function.PositionID = position;
            function.DeviceID = device;
            function.Name = "Pressure";
            function.AppSettings = new AppSettings { PlantSeparator = '.' };
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, new Value(0, 2, true), new Value(10, 2, true)));
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, new Value(4, 3, true), new Value(20, 3, true)));
            // Linear transfer: at the 50 % point the input is 5 bar, and the expected output is 4
            // + 0.5 × 16 = 12 mA.
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Linear);
            var procedure = new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed);
            procedure.Scalability = Constants.ScalabilityModes.Fixed;
            procedure.RdnAcc = Constants.RdngAccModes.Automatic;
            procedure.PntAdv = Constants.PntAdvModes.Automatic;
            // The db code tells the two sent procedures apart; SendTwo gives 7 and 8.
            procedure.SetDbCode(dbCode);
            // Error limits are built from the function's error calculation and its input and
            // output blocks before the two reject values are set on them.
            procedure.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Output);
            procedure.ErrLimits.RejectIfConstant = new Value(0.1, 2, true);
            procedure.ErrLimits.RejectIfRelative = new Value(0, 2, true);
            // Points refer to the input, so 0, 50 and 100 % of span are 0, 5 and 10 bar.
            procedure.CalnPointsRef = Constants.EntityRoles.Input;
            procedure.CalnPoints = new CalnPointsList(new[] { 0.0, 50.0, 100.0 }, Constants.CalPointsStd.SPANVALUES);
            return procedure;
        }

        /// <summary>
        /// Sends FT-1 on D-1 and FT-2 on D-2 with one person and one reference calibrator, then
        /// asserts an OK status, no shown message and two successful send statuses. The procedure
        /// list is returned so a test can build an EventResult from what was sent.
        /// </summary>
        private static CalnProcsList SendTwo(TeldaBex.CWSI cwsi, User user, Guid device)
        {
            var procedures = new CalnProcsList();
            procedures.Add(Transmitter("FT-1", "D-1", 7));
            procedures.Add(Transmitter("FT-2", "D-2", 8));
            var person = new Person { ID = "tester", Name = "Tester" };
            var reference = new ValtaRa.Calibrator { Manufacturer = "Maker", Model = "M1", SerialNbr = "SN42" };
            var references = new CalibratorList();
            references.Add(reference);

            var status = Wait(cwsi.SendProcedures(procedures, device, false, new[] { person }, references));

            Assert.Equal(HttpStatusCode.Ok, status.Code);
            Assert.Equal("", string.Join(" | ", user.Messages));
            Assert.Equal(new[] { true, true }, user.Sent);
            return procedures;
        }

        [Fact]
        public void DetectionGetsTheClientInfoAndReadsACalibratorOfTheDevice()
        {
            // Each test owns its server, and the using block disposes it when the test ends.
            using (var server = StartServer())
            {
                var cwsi = Connect(server, new User(), out var configuration);
                CalibratorEx calibrator = Detect(cwsi, configuration, out _);
                // Expected values are those the server reports for its one calibrator.
                Assert.Equal("0001", calibrator.SerialNbr);
                Assert.Equal("Stand-in", calibrator.Manufacturer);
            }
        }

        [Fact]
        public void SentTransmittersAreListedBackBesideTheResultsTheCalibratorHolds()
        {
            using (var server = StartServer())
            {
                var user = new User();
                var cwsi = Connect(server, user, out var configuration);
                Detect(cwsi, configuration, out var device);
                SendTwo(cwsi, user, device);

                var list = Wait(cwsi.GetResultsList(device));

                // The two devices the calibrator already holds come first, then the two sent ones
                // in send order.
                Assert.Equal(new[] { "XD-101", "XD-201", "D-1", "D-2" }, list.Select(i => i.DeviceID));
                // XD-101 holds one as-found and one as-left result; the freshly sent transmitters
                // hold none.
                Assert.Equal(new[] { 1, 0, 0, 0 }, list.Select(i => i.AsFoundResultCount));
                Assert.Equal(new[] { 1, 0, 0, 0 }, list.Select(i => i.AsLeftResultCount));
            }
        }

        [Fact]
        public void ReceivedInstrumentsAreRemovedFromTheCalibrator()
        {
            using (var server = StartServer())
            {
                var user = new User();
                var cwsi = Connect(server, user, out var configuration);
                Detect(cwsi, configuration, out var device);
                var sent = SendTwo(cwsi, user, device);
                // Single fails if D-1 is missing or listed twice; its InstrumentId identifies what
                // to remove.
                var first = Wait(cwsi.GetResultsList(device)).Single(i => i.DeviceID == "D-1");

                // Pairs the listed instrument id with an event result of the first sent procedure,
                // which is D-1's.
                var received = new CWSIResultItem { InstrumentId = first.InstrumentId, EventResult = new EventResult(sent[0]) };
                // The bool from Wait is not checked here; the list read below is what shows the
                // removal.
                cwsi.RemoveReceivedInstrumentsFromDevice(new[] { received }, device).Wait(TimeSpan.FromSeconds(20));

                Assert.Equal("", string.Join(" | ", user.Messages));
                Assert.DoesNotContain("D-1", Wait(cwsi.GetResultsList(device)).Select(i => i.DeviceID));
            }
        }

        [Fact]
        public void AResultTheCalibratorNoLongerHoldsIsReportedAndGivesNoEventResult()
        {
            using (var server = StartServer())
            {
                var user = new User();
                var cwsi = Connect(server, user, out var configuration);
                Detect(cwsi, configuration, out var device);
                // A random ResultId that the calibrator does not hold.
                var item = new CWSIResultListItem("FT-9", "D-9", "Pressure", 1, 1, DateTime.Now, "", null, null) { ResultId = Guid.NewGuid().ToString() };

                // ReceiveResult answers null for an unknown result and reports it through
                // ShowMessageBox.
                Assert.Null(Wait(cwsi.ReceiveResult(new ValtaRa.Calibrator(), item, device, false, false)));

                Assert.Equal("No such result.", string.Join(" | ", user.Messages));
            }
        }
    }
}
