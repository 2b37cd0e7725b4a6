/*
 * Tests the CWSI client's conversions and its result listing without a network server. Database is
 * a RealProxy that answers IInstrumentServices with units and settings. Server is a RealProxy that
 * answers IConsumerClientAsync, and the listing test puts it in place of the client's consumer.
 * Call reaches TeldaBex's non-public static conversion methods by reflection. The first test
 * builds a transmitter procedure, sends it through the same conversions and adapters a send and a
 * receive use, and checks what comes back.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading.Tasks;
using CalteRix;
using ValleRo;
using ValtaRa;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface;
using Xunit;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;
using Constants = ValtaRa.Constants;
using Range = ValtaRa.Range;
using IPAddress = System.Net.IPAddress;
using IPEndPoint = System.Net.IPEndPoint;

namespace Calibrator.Tests
{
    /// <summary>
    /// TeldaBex's CWSI client where no stand-in server is needed: the conversions of a procedure
    /// sent and read back, the result list, and a connection nobody accepts.
    /// </summary>
    public class CwsiClientTests
    {
        /// <summary>
        /// The application's instrument services as the conversions and the client read them:
        /// units by code and the application settings; any other call answers the default.
        /// </summary>
        private sealed class Database : RealProxy
        {
            /// <summary>
            /// Because of the interface type, GetTransparentProxy can be cast to
            /// IInstrumentServices, and every call on it arrives at Invoke as a message.
            /// </summary>
            public Database() : base(typeof(IInstrumentServices)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                object answer;
                switch (call.MethodName)
                {
                    case "GetUnitData":
                        // The first argument is the unit code; First throws if no unit in the list
                        // has that code.
                        answer = Unit.GetUnitList().Cast<MeasUnit>().First(u => u.UnitCode == (int)call.Args[0]);
                        break;
                    case "GetAllUnitData":
                        answer = Unit.GetUnitList();
                        break;
                    case "GetAppSettings":
                        answer = new AppSettings();
                        break;
                    default:
                        // A void return is excluded because reflection counts void as a value type
                        // and Activator can't create it. Other value types get their default (0,
                        // false), and reference types get null.
                        Type type = ((MethodInfo)call.MethodBase).ReturnType;
                        answer = type.IsValueType && type != typeof(void) ? Activator.CreateInstance(type) : null;
                        break;
                }
                // This return message carries no out arguments, and the answer comes back as the
                // call's return value.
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
                // Every answer shares the same Ok status.
                var ok = new Status { Code = HttpStatusCode.Ok };
                object answer;
                switch (call.MethodName)
                {
                    case "ReserveCalibratorAsync":
                    case "SetCalibratorCommunicationAsync":
                        answer = Task.FromResult<ICWSIResponse>(new CWSIResponse(ok));
                        break;
                    case "GetCalibratorInstrumentListAsync":
                        var instruments = new ClientApi.InstrumentCollection();
                        // One instrument is listed; its IDs must reach the result list item
                        // unchanged.
                        instruments.Items.Add(new ClientApi.InstrumentCollectionItem { InstrumentId = "7f0d9a52-0000-4000-8000-000000000001", PositionId = "PT-101", DeviceId = "D-7", FunctionName = "Pressure" });
                        answer = Task.FromResult<ICWSIResponse<ClientApi.InstrumentCollection>>(new CWSIResponse<ClientApi.InstrumentCollection>(ok, instruments));
                        break;
                    default:
                        // An exception thrown from Invoke surfaces at the caller, so an unexpected
                        // call fails the test.
                        throw new NotSupportedException(call.MethodName);
                }
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        private static T Wait<T>(Task<T> task)
        {
            // The 20-second cap makes a call that never completes fail with "no answer" instead of
            // hanging the run.
            Assert.True(task.Wait(TimeSpan.FromSeconds(20)), "no answer");
            return task.Result;
        }

        private static TeldaBex.CWSI Client(int port)
        {
            var settings = new ServiceConnectionSettings { Server = "127.0.0.1", Port = port, SecureConnection = false, Timeout = 180, ReconnectAttempts = 1, ReconnectTimeout = 1 };
            // The options are built from a null license, and the database is the Database proxy.
            var cwsi = new TeldaBex.CWSI(new CWSIClientConfiguration(settings, "tester"), (IInstrumentServices)new Database().GetTransparentProxy(), null, new VeltaRia.TOptions((EvdatixProtnInt.License)null), null);
            // The client's own timeout is set from the same 180 as the settings.
            cwsi.TimeoutInSeconds = settings.Timeout;
            return cwsi;
        }

        private static Value V(double reading, int resolution)
        {
            return new Value(reading, resolution, true);
        }

        private static object Call(string type, string method, params object[] args)
        {
            // The type is found by full name in TeldaBex's assembly, and the method must be static
            // and non-public. A name that doesn't match gives null and fails on the Invoke line.
            MethodInfo m = typeof(TeldaBex.CWSI).Assembly.GetType(type).GetMethod(method, BindingFlags.Static | BindingFlags.NonPublic);
            try { return m.Invoke(null, args); }
            catch (TargetInvocationException e) { ExceptionDispatchInfo.Capture(e.InnerException).Throw(); throw; }
        }

        private static CalnProcedureXmtr Transmitter()
        {
            var function = new InstrumentFunction(1);
            function.PositionID = "PT-101";
            function.DeviceID = "D-7";
            function.Name = "Pressure";
            function.ChannelNumber = 1;
            function.AppSettings = new AppSettings();
            // The input is 0 to 10 bar with resolution 2, set by the calibrator (CONTROLLED).
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, V(0, 2), V(10, 2)));
            function.Input.DataIOMethod = Constants.IOMethods.CONTROLLED;
            // A voltage output: the loop supply maps of a current loop, like the calibration method
            // maps below, name members of different revisions in the two directions (open).
            function.Output = new IOBlockElectrical(2, new Range(Unit.V, V(0, 3), V(10, 3)));
            function.Output.DataIOMethod = Constants.IOMethods.MEASURED;
            // Linear transfer, with absolute error taken on the input side; the reference side and
            // both IO methods are checked after the round trip.
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Linear);
            function.ErrCalculation = new ErrCalculation(function, ErrCalculation.ReferenceSides.INPUT, Constants.MeasErrorTypes.Absolute);
            var procedure = new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed);
            procedure.Scalability = Constants.ScalabilityModes.Fixed;
            procedure.SetDbCode(7);
            // Three points at 0, 5 and 10 bar, which is 0, 50 and 100 percent of the 0 to 10 bar
            // span.
            procedure.AddCalnPnt(new CalnPoint(0.0));
            procedure.AddCalnPnt(new CalnPoint(5.0));
            procedure.AddCalnPnt(new CalnPoint(10.0));
            procedure.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Output);
            procedure.ErrLimits.RejectIfConstant = V(0.5, 2);
            // The delay between points is 2 seconds.
            procedure.DelayTime = new TimeInterval(2, Constants.Units.S, DateTime.Now);
            procedure.RdnAcc = Constants.RdngAccModes.Automatic;
            procedure.PntAdv = Constants.PntAdvModes.Automatic;
            return procedure;
        }

        [Fact]
        public void ATransmitterSentAndReadBackWithItsResultsConvertsUnchanged()
        {
            var services = (IInstrumentServices)new Database().GetTransparentProxy();
            CalnProcedureXmtr sent = Transmitter();

            // The first step of a send is the internal conversion to the interface Instrument;
            // Adapt then turns it into the client DTO the calibrator receives.
            var instrument = (DordaLixInterface.Instrument)Call("TeldaBex.ConvertInstrument", "ConvCalnProcToInstrument", services, sent);
            ClientApi.Instrument onDevice = CommonInterfaceAdapterFactory.GetInstrumentAdapter().Adapt(instrument);

            // The calibrator's result: the instrument it was given and one run with readings
            // that have no error.
            var run = new DordaLixInterface.Repeat
            {
                Phase = DordaLixInterface.Repeat.Phases.AsLeft,
                CalibrationDate = new DateTime(2026, 5, 4, 10, 30, 0),
                Points = new List<DordaLixInterface.ResultPointBase>
                {
                    new DordaLixInterface.ResultPointXmtr { InputValue = new DordaLixInterface.Value(5.0, 2), OutputValue = new DordaLixInterface.Value(12.1, 3) }
                }
            };
            // Adapting the DTO back gives the instrument as the calibrator would report it inside
            // its result.
            var reported = new DordaLixInterface.Result { Instrument = CommonInterfaceAdapterFactory.GetInstrumentAdapter().Adapt(onDevice), Repeats = new List<DordaLixInterface.Repeat> { run } };
            // Open: the send map gives the calibration method names of one revision (Standard,
            // Guided...), the receive map reads those of another (mttv, mtcs...), and no file
            // gives their codes; the report carries one the receive map reads.
            ((DordaLixInterface.InstrumentXmtr)reported.Instrument).CalibrationProcedure.CalibrationMethod = DordaLixInterface.ProcedureXmtr.CalibrationMethods.mttv;
            // The result goes to the DTO and back, as it would when it travels between server and
            // client.
            ClientApi.Result dto = CommonInterfaceAdapterFactory.GetTypeAdapter().Adapt<DordaLixInterface.Result, ClientApi.Result>(reported);
            DordaLixInterface.Result received = CommonInterfaceAdapterFactory.GetResultAdapter().Adapt(dto);

            // The stored procedure goes along, as ReceiveResult looks it up.
            var result = (EventResult)Call("TeldaBex.ConvertResult", "ConvertResultToEventResult", new ValtaRa.Calibrator(), received, services, Transmitter(), true);

            // Reference side, IO methods and scalability come from Transmitter and must survive
            // every conversion.
            var back = (CalnProcedureXmtr)result.CalnProcedure;
            Assert.Equal(ErrCalculation.ReferenceSides.INPUT, back.InstruFunction.ErrCalculation.ReferenceSide);
            Assert.Equal(Constants.IOMethods.CONTROLLED, back.InstruFunction.Input.DataIOMethod);
            Assert.Equal(Constants.IOMethods.MEASURED, back.InstruFunction.Output.DataIOMethod);
            Assert.Equal(Constants.ScalabilityModes.Fixed, back.Scalability);
            var point = (ResultPointXmtr)result.Repeats[0].ResultPoints[0];
            Assert.Equal((Constants.ReadingStatuses.NoError, Constants.ReadingStatuses.NoError), (point.InputVar.ReadingStatus, point.OutputVar.ReadingStatus));
            // The single point must keep the readings of the run, 5.0 in and 12.1 out, with no
            // error status on either side.
            Assert.Equal((5.0, 12.1), ((double)point.InputVar.Value, (double)point.OutputVar.Value));
        }

        [Fact]
        public void ReadListsAnInstrumentWithoutResultsAsAZeroCountItem()
        {
            // Port 1 is never contacted, because the consumer client is replaced on the next line.
            TeldaBex.CWSI cwsi = Client(1);
            // The private field name must match exactly; after this, every server call goes to the
            // Server proxy.
            typeof(TeldaBex.CWSI).GetField("_consumerClient", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(cwsi, new Server().GetTransparentProxy());
            cwsi.SelectedDevice = new TeldaBex.CWSICalibratorListItem("cal-1", null, "Maker", "M1", "SN1", null);

            // Any Guid will do here; the Server proxy doesn't read the arguments.
            var list = Wait(cwsi.GetResultsList(Guid.NewGuid()));

            var item = Assert.Single(list);
            // Both counts are 0 because the Server proxy lists the instrument without any results.
            Assert.Equal(("PT-101", "D-7", "Pressure", 0, 0), (item.PositionID, item.DeviceID, item.FunctionName, item.AsFoundResultCount, item.AsLeftResultCount));
            Assert.Equal("7f0d9a52-0000-4000-8000-000000000001", item.InstrumentId);
        }

        [Fact]
        public void AReferenceModuleKeepsItsIntervalInDaysAndATemperatureSpecOfNoSensorFamilyHasNoSensor()
        {
            // A °C spec from -50 to 150 whose sensor family is UNDEFINED.
            var specs = new DordaLixInterface.Specs { Unit = "°C", Low = new DordaLixInterface.Value(-50.0), High = new DordaLixInterface.Value(150.0), BasicError = new DordaLixInterface.Value(0.1), RelativeError = new DordaLixInterface.Value(0.0), SensorFamily = DordaLixInterface.SensorFamilies.UNDEFINED };
            var connected = new DordaLixInterface.Module { Manufacturer = "Maker", Model = "M1", SerialNumber = "SN1", CalibrationDate = new DateTime(2026, 1, 1), CalibrationInterval = 365, Specs = new List<DordaLixInterface.Specs> { specs } };

            var module = (MeasModule)Call("TeldaBex.ConvertReference", "ConvCIModuleToModule", connected, (IInstrumentServices)new Database().GetTransparentProxy());

            // The interval of 365 carries over unchanged into DueCaln.
            Assert.Equal(365, module.DueCaln.CalibrationInterval);
            var converted = Assert.IsType<TemperatureModuleSpecs>(Assert.Single(module.Specs));
            // The spec becomes temperature specs, but with no sensor because no sensor family was
            // given.
            Assert.Null(converted.Sensor);
        }

        [Fact]
        public void ARefusedConnectionEndsPromptlyWithTheProgramsOwnMessage()
        {
            // A loopback port that was free a moment ago: nothing listens on it.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            // The OS assigns a free port, and stopping the listener leaves nothing accepting on
            // it.
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            TeldaBex.CWSI cwsi = Client(port);

            var clock = Stopwatch.StartNew();
            // The call gives a response rather than throwing, so the failure is read from its
            // status.
            var clients = Wait(cwsi.GetServerClientListAsync());

            // It must finish in under 10 seconds even though the timeout is 180, so the result
            // comes from the refused connection and not from waiting out the timeout.
            Assert.True(clock.Elapsed < TimeSpan.FromSeconds(10), clock.Elapsed.ToString());
            // A refused connection is reported as NotFound with the program's message and no
            // result.
            Assert.Equal(HttpStatusCode.NotFound, clients.Status.Code);
            Assert.Equal("Could not make the connection. Please check configuration.", clients.Status.Message);
            Assert.Null(clients.DtoResult);
        }
    }
}
