/*
 * Tests frmCalRecv's non-public SaveResult, reached by reflection, with an IInstrumentServices
 * RealProxy that records each saved event's repeat count and the work-order status it is given.
 * Receive builds one EventResult whose repeats fall at the given day offsets. The first two tests
 * use it to show how CalibrationDayInterval splits repeats into events and which setting lets a
 * save close the work order. The last test builds a calibrator reference dialog and checks that
 * the point's stored references survive it.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using CalteRix;
using ValleRo;
using ValtaRa;
using Xunit;
using Constants = ValtaRa.Constants;

namespace Calibrator.Tests
{
    public class ReceiveTests
    {
        /// <summary>
        /// The database side of the receive window: the current user and one function whose work
        /// order is open, no event stored yet. Saved events and work-order states are kept; any
        /// other call answers null.
        /// </summary>
        private sealed class Database : RealProxy
        {
            /// <summary>
            /// One entry per SaveEventResult call, in call order.
            /// </summary>
            public readonly List<int> SavedRepeatCounts = new List<int>();
            /// <summary>
            /// Starts Open; every SetWorkorderStatus call overwrites it, so tests read the last
            /// status set.
            /// </summary>
            public Constants.WorkOrderStatuses WorkOrder = Constants.WorkOrderStatuses.Open;

            public Database() : base(typeof(IInstrumentServices)) { }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                object answer = null;
                switch (call.MethodName)
                {
                    // Answering false means no event is stored yet, no plant path is added and no
                    // calibration of the work order is approved.
                    case "DoesEventResultExists":
                    case "IncludePlantPath":
                    case "HasWorkOrderApprovedCalibrations":
                        answer = false;
                        break;
                    case "SaveEventResult":
                        // Only the repeat count of the saved EventResult, its first argument, is
                        // kept.
                        SavedRepeatCounts.Add(((EventResult)call.Args[0]).Repeats.Count);
                        break;
                    case "GetCurrentUser":
                        answer = new ValleRo.RenleRo.User("tester", 1) { UserID = "tester" };
                        break;
                    case "GetWorkorderStatus":
                        answer = WorkOrder;
                        break;
                    case "SetWorkorderStatus":
                        // The second argument of SetWorkorderStatus is the new status.
                        WorkOrder = (Constants.WorkOrderStatuses)call.Args[1];
                        break;
                }
                return new ReturnMessage(answer, null, 0, call.LogicalCallContext, call);
            }
        }

        /// <summary>
        /// Returns SaveResult's own bool; the database proxy keeps what was saved.
        /// </summary>
        private static bool Receive(Database database, ReceiveSettings settings, params double[] repeatDays)
        {
            var procedure = new CalnProcedureXmtr();
            procedure.SetDbCode(7);
            var result = new EventResult(procedure);
            // A fixed start time makes the repeat times depend only on the day offsets.
            var start = new DateTime(2026, 3, 1, 9, 0, 0);
            foreach (double day in repeatDays)
                result.Repeats.Add(new CalnRepeatResult { CalnTime = start.AddDays(day) });

            var options = new VeltaRia.TOptions((EvdatixProtnInt.License)null);
            // The form is built on the proxy and disposed right after the save, without being
            // shown.
            using (var form = new frmCalRecv((IInstrumentServices)database.GetTransparentProxy(), null, null, options, settings))
            {
                // SaveResult is a non-public instance method, so it is looked up by name with
                // these binding flags.
                MethodInfo save = typeof(frmCalRecv).GetMethod("SaveResult", BindingFlags.Instance | BindingFlags.NonPublic);
                return (bool)save.Invoke(form, new object[] { null, result, Constants.SaveSources.PocketPC });
            }
        }

        [Fact]
        public void RepeatsFurtherApartThanTheDayIntervalAreSavedAsTwoEventsAndTheOpenWorkOrderIsDone()
        {
            var database = new Database();
            var settings = new ReceiveSettings { CalibrationDayInterval = 3, WorkOrderStatusUpdateAllowedAtSave = true, AutomaticWorkOrderStatusUpdate = true };

            // With an interval of 3, offsets 0 and 1 are 1 day apart and stay in one event of 2
            // repeats, while 10 is 9 days after 1 and starts an event of 1 repeat, hence { 2, 1 }.
            Assert.True(Receive(database, settings, 0, 1, 10));

            Assert.Equal(new[] { 2, 1 }, database.SavedRepeatCounts);
            // Done comes from the save-time update being allowed together with automatic updating.
            Assert.Equal(Constants.WorkOrderStatuses.Done, database.WorkOrder);
        }

        [Fact]
        public void TheApproveRuleLeavesTheWorkOrderOpenWhileNothingIsApproved()
        {
            var database = new Database();
            var settings = new ReceiveSettings { CalibrationDayInterval = 3, WorkOrderStatusUpdateAllowedAtApprove = true, AutomaticWorkOrderStatusUpdate = true };

            // Offsets 0 and 2 are 2 days apart, within the interval of 3, so one event with 2
            // repeats is saved.
            Assert.True(Receive(database, settings, 0, 2));

            Assert.Equal(new[] { 2 }, database.SavedRepeatCounts);
            // Updates are tied to approval here, and HasWorkOrderApprovedCalibrations answers
            // false, so the status stays Open.
            Assert.Equal(Constants.WorkOrderStatuses.Open, database.WorkOrder);
        }

        [Fact]
        public void OpeningTheCalibratorReferenceDialogKeepsThePointsStoredReferences()
        {
            var function = new InstrumentFunction(1);
            function.PositionID = "P1";
            function.Input = new IOBlockTemperature(1, new ValtaRa.Range(Unit.C, new Value(0, 2, true), new Value(100, 2, true)));
            function.Input.DataIOMethod = Constants.IOMethods.CONTROLLED;
            function.Output = new IOBlockElectrical(2, new ValtaRa.Range(Unit.mA, new Value(4, 3, true), new Value(20, 3, true)));
            var result = new EventResult(new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed));
            // One repeat with one transmitter point whose input holds one calibrator id and one
            // module id.
            var point = (ResultPointXmtr)result.CreateRepeatResult().ResultPoints.Add();
            point.InputVar.CalibratorID = new List<CalibratorID> { new CalibratorID("Maker", "M1", "SN1") };
            point.InputVar.ModuleID = new List<ModuleID> { new ModuleID("Maker", "MOD1", "SN2") };

            // The dialog is only constructed and disposed, with an empty calibrator list and all
            // three flags false.
            using (new frmCalibratorReference(result, new CalibratorList(), false, false, false)) { }

            // The stored serials must survive even though the list given to the dialog holds
            // neither of them.
            Assert.Equal("SN1", point.InputVar.CalibratorID[0].SerialNumber);
            Assert.Equal("SN2", point.InputVar.ModuleID[0].SerialNumber);
        }
    }
}
