/*
 * Drives the manual entry screen and its result grids without a server. A RealProxy answers the
 * service interfaces the form asks for, and the transmitter procedure is built in memory. Private
 * fields and methods are reached by reflection, both to type into grid cells and to read back
 * values and colours. Further tests cover refusing a function with no device and stopping a save
 * for an overdue calibrator. They also cover keeping an input IO method when an uncertainty lookup
 * throws, conditions keeping their stored units, and the wait dialog running a static job.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Windows.Forms;
using MileRia;
using NorroRio;
using SytaFen;
using ValleRo;
using ValtaRa;
using Xunit;
using Constants = ValtaRa.Constants;
using Range = ValtaRa.Range;

namespace ManualEntry.Tests
{
    public class ManualEntryTests
    {
        /// <summary>
        /// The services the client hands the manual entry screen: one transmitter function with its
        /// procedure, an empty calibrator list and no users. Any other call answers null.
        /// </summary>
        private sealed class Services : RealProxy
        {
            /// <summary>
            /// Returned by RefreshFunctionObject.
            /// </summary>
            private readonly ValleRo.RenleRo.FuncBase _func;
            /// <summary>
            /// Returned by GetProcedure.
            /// </summary>
            private readonly CalnProcedure _procedure;

            public Services(Type type, ValleRo.RenleRo.FuncBase func, CalnProcedure procedure) : base(type)
            {
                _func = func;
                _procedure = procedure;
            }

            /// <summary>
            /// Calls are matched by method name only, whatever the arguments or the interface being
            /// proxied, so all three proxies share this table. The ReturnMessage has no out
            /// arguments and carries the answer back to the caller of the transparent proxy.
            /// </summary>
            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                object answer = null;
                switch (call.MethodName)
                {
                    case "RefreshFunctionObject": answer = _func; break;
                    case "IsTransferFunctionValid": answer = true; break;
                    case "GetProcedure": answer = _procedure; break;
                    case "GetUserList": answer = new ValleRo.RenleRo.User[0]; break;
                    case "GetCalibratorsList": answer = new CalibratorList(); break;
                    case "GetMeasUnitsList": answer = new MeasUnitsList(); break;
                }
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        /// <summary>
        /// The resolution is the number of decimals, so V(50, 2) is shown as 50.00.
        /// </summary>
        static Value V(double reading, int resolution)
        {
            return new Value(reading, resolution, true);
        }

        // A 0..100 C temperature transmitter with a linear 4..20 mA output, points at 0, 50 and
        // 100 %, errors in mA with a 0.1 mA reject limit.
        static CalnProcedureXmtr Transmitter()
        {
            var function = new InstrumentFunction(1);
            function.Input = new IOBlockTemperature(1, new Range(Unit.C, V(0, 2), V(100, 2)));
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, V(4, 3), V(20, 3)));
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Linear);
            function.ErrCalculation.DisplayErrorType = Constants.MeasErrorTypes.Absolute;
            var procedure = new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed);
            procedure.SetDbCode(7);
            procedure.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Output);
            // The relative limit is zero, so only the 0.1 mA constant limit decides pass or fail
            // in the tests below.
            procedure.ErrLimits.RejectIfConstant = V(0.1, 2);
            procedure.ErrLimits.RejectIfRelative = V(0, 2);
            procedure.CalnPointsRef = Constants.EntityRoles.Input;
            // The points are span values referred to the input, giving one grid row each at 0, 50
            // and 100 C.
            procedure.CalnPoints = new CalnPointsList(new[] { 0.0, 50.0, 100.0 }, Constants.CalPointsStd.SPANVALUES);
            return procedure;
        }

        /// <summary>
        /// Reads an instance field by name, public or not. If the name is wrong, GetField returns
        /// null and the call throws NullReferenceException.
        /// </summary>
        static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        /// <summary>
        /// Searches depth first: each child and then its whole subtree are searched before the next
        /// sibling, and the first match in that order wins. Returns null when no control matches.
        /// </summary>
        static T Find<T>(Control parent) where T : Control
        {
            foreach (Control c in parent.Controls)
            {
                if (c is T) return (T)c;
                T inner = Find<T>(c);
                if (inner != null) return inner;
            }
            return null;
        }

        // Types a value into a cell and lets the grid validate it, as leaving the cell does.
        static void Enter(GridControl grid, Column column, int row, string text)
        {
            column.Rows[row].Value = text;
            // OnValidateEdit is non-public, so it is invoked by reflection with the edited cell,
            // as the grid would do itself.
            typeof(GridControl).GetMethod("OnValidateEdit", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(grid, new object[] { new ValidateEditEventArgs(column.Rows[row]) });
        }

        /// <summary>
        /// Each service interface gets its own proxy over the same function and procedure, and the
        /// options are built with a null license.
        /// </summary>
        static frmManEntry Open(ValleRo.RenleRo.FuncBase func, CalnProcedure procedure)
        {
            var instruments = (IInstrumentServices)new Services(typeof(IInstrumentServices), func, procedure).GetTransparentProxy();
            var calibrators = (ICalibratorServices)new Services(typeof(ICalibratorServices), func, procedure).GetTransparentProxy();
            var login = (IKeepUserLoggedInServices)new Services(typeof(IKeepUserLoggedInServices), func, procedure).GetTransparentProxy();
            var options = new VeltaRia.TOptions((EvdatixProtnInt.License)null);
            return new frmManEntry(new EntrySettings(), instruments, calibrators, login, func, false, options);
        }

        [Fact]
        public void ManualEntryTakesTransmitterReadingsAndShowsTheirError()
        {
            var func = new ValleRo.RenleRo.PosFunc("TT-101", 5, true) { CanBeCalibrated = true, NamePrefix = "TT-101" };
            using (var form = Open(func, Transmitter()))
            {
                // The view is found by its type anywhere in the form's control tree.
                var view = Find<ResultEntryViewXmtr>(form);
                Assert.NotNull(view);
                var grid = Field<GridControl>(view, "gridControl1");
                var input = Field<Column>(view, "inputColumn");
                var output = Field<Column>(view, "outputColumn");
                var error = Field<Column>(view, "errorColumn");
                // There is one input row for each of the three calibration points.
                Assert.Equal(3, input.Rows.Count);

                Enter(grid, input, 1, "50.00");
                Enter(grid, output, 1, "12.050");
                Enter(grid, input, 2, "100.00");
                Enter(grid, output, 2, "20.200");

                // At 50 C the ideal output is 4 + 0.5 × 16 = 12 mA, so reading 12.050 gives an
                // error of 0.05. At 100 C the ideal output is 20 mA, so 20.200 gives 0.20, which
                // is over the 0.1 limit.
                Assert.Equal("0.05", error.Rows[1].Value);
                // Within the limit, the error cell is shown green.
                Assert.Equal(Color.Green, error.Rows[1].Color);
                Assert.Equal("0.20", error.Rows[2].Value);
                Assert.Equal(Color.Red, error.Rows[2].Color);
            }
        }

        [Fact]
        public void ResultGridTakesALayoutSavedWhileTheUncertaintyColumnsWereShown()
        {
            var func = new ValleRo.RenleRo.PosFunc("TT-101", 5, true) { CanBeCalibrated = true, NamePrefix = "TT-101" };
            using (var form = Open(func, Transmitter()))
            {
                var view = Find<ResultEntryViewXmtr>(form);
                var grid = Field<GridControl>(view, "gridControl1");
                int shown = grid.Columns.Count;
                // The default settings hide the four uncertainty and resolution columns; the
                // layout was saved with them on screen.
                var widths = new System.Collections.Generic.List<int>();
                // The widths 70, 71, 72 and so on are all different, so each visible column's
                // width shows which saved entry it took.
                for (int i = 0; i < shown + 4; i++) widths.Add(70 + i);

                view.SetControlLocation(new ControlLocation { GridColumns = widths });

                // The first `shown` saved widths must land on the visible columns in order; the
                // four extra entries must not shift them.
                for (int i = 0; i < shown; i++) Assert.Equal(70 + i, grid.Columns[i].Width);
            }
        }

        [Fact]
        public void ManualEntryRefusesAPositionFunctionWithNoDevice()
        {
            var func = new ValleRo.RenleRo.PosFunc("TT-101", 5, false) { CanBeCalibrated = false, NamePrefix = "TT-101" };
            // The refusal is thrown while the form is being constructed, so no screen is left open
            // to dispose.
            var refusal = Assert.Throws<BxErrorMessageException>(() => Open(func, Transmitter()));
            Assert.Contains("not linked to any Device", refusal.Message);
        }

        [Fact]
        public void ResultGridShowsEachReadingWithItsErrorAndMarksTheFailedPoint()
        {
            CalnProcedureXmtr procedure = Transmitter();
            CalnRepeatResult repeat = new EventResult(procedure).CreateRepeatResult();
            foreach (double[] reading in new[] { new[] { 50.0, 12.05 }, new[] { 100.0, 20.2 } })
            {
                var point = (ResultPointXmtr)repeat.ResultPoints.Add();
                point.InputVar.Value = V(reading[0], 2);
                point.OutputVar.Value = V(reading[1], 3);
            }

            // The grid is built directly from a repeat and its procedure, without the entry form.
            using (var grid = new ResultRegularGridUI())
            {
                grid.SetData(repeat, procedure, false);
                var input = Field<Column>(grid, "ColInput");
                var error = Field<Column>(grid, "ColOutputError");
                Assert.Equal("50.00", input.Rows[0].Value);
                Assert.Equal("0.05", error.Rows[0].Value);
                // In this grid a passing error is black rather than the entry view's green, while
                // 0.20 over the 0.1 mA limit is red in both.
                Assert.Equal(Color.Black, error.Rows[0].Color);
                Assert.Equal("0.20", error.Rows[1].Value);
                Assert.Equal(Color.Red, error.Rows[1].Color);
            }
        }

        [Fact]
        public void ResultGridShowsTheAverageOfAScale()
        {
            var gram = new MeasUnit(-15, -150, "g", 1.0, 0.0, -150);
            var function = new InstrumentFunction(1);
            function.Input = new IOBlockMass(1, new Range(gram, V(0, 1), V(1000, 1)));
            function.Output = new IOBlockMass(2, new Range(gram, V(0, 1), V(1000, 1)));
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Linear);
            function.ErrCalculation.DisplayErrorType = Constants.MeasErrorTypes.Absolute;
            var procedure = new CalnProcedureScale(function, 1, "scale", Constants.ScalabilityModes.Fixed);
            procedure.ScaleErrorLimits = new ScaleErrorLimits(null, function.ErrCalculation);
            procedure.CalnPointsRef = Constants.EntityRoles.Input;
            CalnRepeatResult average = new EventResult(procedure).CreateRepeatResult();
            var point = (ResultPointScale)average.ResultPoints.Add();
            point.InputVar.Value = V(500, 1);
            point.OutputVar.Value = V(500.2, 1);

            using (var grid = new ResultRegularGridUI())
            {
                grid.SetData(average, procedure, true);
                // 500 at resolution 1 is shown with one decimal.
                Assert.Equal("500.0", Field<Column>(grid, "ColInput").Rows[0].Value);
            }
        }

        [Fact]
        public void SavingStopsForACalibratorThatFallsDueBetweenTwoRepeats()
        {
            var calibrator = new Calibrator { Model = "MC6", SerialNbr = "1001" };
            calibrator.DueCaln = new CalnIntrvlFixed(new DateTime(2024, 1, 1), 60, Constants.Units.DAY);
            calibrator.DueCaln.DueDateDatabase = new DateTime(2024, 3, 1);
            var calibrators = new CalibratorList();
            calibrators.Add(calibrator);
            // The same calibrator is used in date for the first repeat and after its due date
            // for the second.
            var eventResult = new EventResult(Transmitter());
            foreach (DateTime time in new[] { new DateTime(2024, 2, 1), new DateTime(2024, 4, 1) })
            {
                CalnRepeatResult repeat = eventResult.CreateRepeatResult();
                repeat.CalnTime = time;
                var point = (ResultPointXmtr)repeat.ResultPoints.Add();
                point.InputVar.Value = V(50, 2);
                // Each point names the calibrator through its CalibratorID, and the handler is
                // given the list holding that calibrator.
                point.InputVar.CalibratorID.Add(calibrator.GetCalibratorID());
            }

            using (var owner = new Form())
            {
                // The rejection notice is closed as soon as it is shown.
                var timer = new Timer { Interval = 50 };
                // Each tick closes the first visible open form other than the owner, and stops the
                // timer first so only that notice is closed.
                timer.Tick += (s, e) =>
                {
                    foreach (Form f in Application.OpenForms)
                        if (f != owner && f.Visible) { timer.Stop(); f.Close(); return; }
                };
                timer.Start();
                // The handler type is looked up by name in frmManEntry's assembly and created with
                // the owner form.
                Type handlerType = typeof(frmManEntry).Assembly.GetType("MileRia.OverdueCalHandler");
                object handler = Activator.CreateInstance(handlerType, owner);
                // A true result means saving stops.
                bool stop = (bool)handlerType.GetMethod("VerifyModuleCalibrationsOverdued")
                    .Invoke(handler, new object[] { eventResult, calibrators, false, true });
                // Stopped here as well, in case no notice was shown and the tick never found one.
                timer.Stop();
                timer.Dispose();

                Assert.True(stop);
            }
        }

        [Fact]
        public void InputIOMethodIsKeptWhenTheRetriedModuleUncertaintyThrows()
        {
            // A K thermocouple read as EMF; the module's only spec is for an undefined IO method,
            // and the module is not connected to its calibrator, so the retried lookup throws.
            CalnProcedureXmtr procedure = Transmitter();
            var input = (IOBlockTemperature)procedure.InstruFunction.Input;
            input.TempSensor = new SensorTC((int)Constants.Sensors.TC_K);
            input.DataIOMethod = Constants.IOMethods.BmxCbxEmfReadMv;
            var spec = new TemperatureModuleSpecs(new UncertaintySpecs(), new SensorTC((int)Constants.Sensors.TC_K), Constants.WireCounts.UNDEFINED);
            spec.Range = new Range(Unit.C, V(-200, 2), V(800, 2));
            var module = new MeasModule { SerialNbr = "2002" };
            module.Model.Model = "TC-R";
            module.Specs.Add(spec);
            var calibrator = new Calibrator { Model = "MC6", SerialNbr = "1001" };
            calibrator.IOModules.Add(module);
            var calibrators = new CalibratorList();
            calibrators.Add(calibrator);

            var func = new ValleRo.RenleRo.PosFunc("TT-101", 5, true) { CanBeCalibrated = true, NamePrefix = "TT-101" };
            using (var form = Open(func, procedure))
            {
                var view = Find<ResultEntryViewXmtr>(form);
                // The view's calibrator list is replaced with the one holding the thermocouple
                // module, by setting the field through ResultEntryViewBase.
                typeof(ResultEntryViewBase).GetField("_calibratorList", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(view, calibrators);
                var handler = Field<Handler>(view, "_handler");
                // The conditions view gets one temperature unit, C, selected, as the services
                // would fill it.
                var temperatureUnit = Field<ComboBox>(handler.EnvConditionsView, "cboTemperatureUnit");
                temperatureUnit.Items.Add(Unit.C);
                temperatureUnit.SelectedIndex = 0;
                // Result point 1 is the 50 C point, the same row typed into below; it is tied to
                // the calibrator and module so that the uncertainty lookup uses them.
                var point = (ResultPointXmtr)handler.CurrentCalnResult.ResultPoints[1];
                point.InputVar.CalibratorID = new System.Collections.Generic.List<CalibratorID> { calibrator.GetCalibratorID() };
                point.InputVar.ModuleID = new System.Collections.Generic.List<ModuleID> { module.GetModuleID() };

                Enter(Field<GridControl>(view, "gridControl1"), Field<Column>(view, "inputColumn"), 1, "50.00");

                // Validating the cell must leave the input's IO method as it was set above.
                Assert.Equal(Constants.IOMethods.BmxCbxEmfReadMv, input.DataIOMethod);
            }
        }

        [Fact]
        public void ConditionsOfARunAreSavedAgainInTheUnitsTheyWereStoredIn()
        {
            CalnProcedureXmtr procedure = Transmitter();
            CalnRepeatResult run = new EventResult(procedure).CreateRepeatResult();
            // The run was stored in F and bar, while the combos below select C and kPa.
            run.EnviTemp = new QuantityValue(Unit.F, V(68, 1));
            run.EnviPressure = new QuantityValue(Unit.bar, V(1.013, 3));
            using (var view = new EnvConditionsView())
            {
                // Filled as the instrument services fill them, with C and kPa selected.
                var temperatureUnit = Field<ComboBox>(view, "cboTemperatureUnit");
                temperatureUnit.Items.AddRange(new object[] { Unit.C, Unit.F });
                temperatureUnit.SelectedIndex = 0;
                var pressureUnit = Field<ComboBox>(view, "cboPresUnit");
                pressureUnit.Items.AddRange(new object[] { Unit.kPa, Unit.bar });
                pressureUnit.SelectedIndex = 0;
                const BindingFlags flags = BindingFlags.Instance | BindingFlags.NonPublic;

                // Loading the run into the view and saving it straight back, with no user change
                // in between, must leave its units unchanged.
                typeof(EnvConditionsView).GetMethod("UpdateUIWithCalnRepeatData", flags).Invoke(view, new object[] { run, procedure.InstruFunction });
                typeof(EnvConditionsView).GetMethod("FillCalnResultWithDataFromUI", flags).Invoke(view, new object[] { run });

                Assert.Equal(Unit.F, run.EnviTemp.Unit);
                // The stored 68 F stays 68; it is not converted to 20 C for the selected unit.
                Assert.Equal(68, run.EnviTemp.Value.RawReading);
                Assert.Equal(Unit.bar, run.EnviPressure.Unit);
            }
        }

        /// <summary>
        /// A counter for CountRun; it is static because the job is a static method.
        /// </summary>
        static int jobRuns;
        static void CountRun(frmWait sender, object args) { jobRuns++; }

        [Fact]
        public void WaitDialogRunsAJobGivenAsAStaticMethod()
        {
            frmWait.Show("Reading data", "Please wait!", null, CountRun);
            // Show has already run the job once by the time it returns.
            Assert.Equal(1, jobRuns);
        }
    }
}
