using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;
using System.Runtime.Serialization;
using ValtaRa;
using ValtaRa.Constants;
using Xunit;
using Range = ValtaRa.Range;

namespace WelmeRex.Tests
{
    /// <summary>
    /// Updating a switch average writes back each point's uncertainties. The reset point takes the
    /// output uncertainty terms, as its expanded uncertainty does and as the insert of the same
    /// point does; the set point takes the input terms.
    /// </summary>
    [Collection("OleDb patched")]
    public class SwitchAverageUpdateTests
    {
        static Value V(double reading, int resolution)
        {
            return new Value(reading, resolution, true);
        }

        [Fact]
        public void UpdatedResetPointUncertaintyTakesTheOutputTerms()
        {
            // A 0..10 bar pressure switch that sets at 5.00 bar and resets at 4.50 bar.
            var function = new InstrumentFunction(2);
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, V(0, 2), V(10, 2)));
            function.Output = new IOBlockState(2) { SetPoint = V(5, 2), ReSetPoint = V(4.5, 2) };
            var eventResult = new EventResult(new CalnProcedureSwitch(function, 1, "switch"));
            CalnRepeatResult average = eventResult.CreateRepeatResult();
            average.InputUncertainty.Uncertainty1 = V(0.1, 2);
            average.OutputUncertainty.Uncertainty1 = V(0.3, 2);

            // The stored point: both sides with a 0.2 bar calibrator uncertainty.
            var stored = new DataTable();
            foreach (string c in new[] { "CODE", "SETVALUE", "SETRESOL", "SETMODULEUNCERTAINTY", "ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEVRESOL",
                "ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVGRESOL", "RESETVALUE", "RESETRESOL", "RESETMODULEUNCERTAINTY",
                "ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEVRESOL", "ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVGRESOL" })
                stored.Columns.Add(c, typeof(object));
            stored.Rows.Add(11, 5.02, 2, 0.2, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, 4.48, 2, 0.2, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value);

            using (new OleDbStandIn(stored))
            {
                var io = (DbIOResult)FormatterServices.GetUninitializedObject(typeof(DbIOResult));
                GC.SuppressFinalize(io);
                foreach (string command in new[] { "cmdSelectSwitchAveragePoints", "cmdUpdateSwitchAveragePoint" })
                    typeof(DbIOResult).GetProperty(command, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(io, OleDbStandIn.Command());
                typeof(DbIOResult).GetMethod("UpdateAverageResultPoints", BindingFlags.Instance | BindingFlags.NonPublic)
                    .Invoke(io, new object[] { false, null, eventResult, average, 3, null, null });
            }

            Dictionary<string, object> written = Assert.Single(OleDbStandIn.Executed);
            Assert.Equal(11, written["CODE"]);
            Assert.Equal(2 * Math.Sqrt(0.1 * 0.1 + 0.1 * 0.1), Convert.ToDouble(written["SETMODULEUNCERTAINTY"]), 6);
            Assert.Equal(2 * Math.Sqrt(0.1 * 0.1 + 0.3 * 0.3), Convert.ToDouble(written["RESETMODULEUNCERTAINTY"]), 6);
        }
    }
}
