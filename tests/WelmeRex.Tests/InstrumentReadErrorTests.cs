/*
 * Checks that an exception thrown while a found row is read leaves GetPositionData, GetDeviceData
 * and GetProcedureData instead of being caught there. Harmony replaces a lookup on the path with a
 * prefix that throws, and OleDbStandIn supplies the row. Each component is made without its
 * constructor and is given only the fields the read uses. Patches are removed in finally blocks,
 * and the tests run in the non-parallel collection because a patch affects the whole process.
 */
using System;
using System.Data;
using System.Reflection;
using System.Runtime.Serialization;
using HarmonyLib;
using PrivoTia;
using Xunit;

namespace WelmeRex.Tests
{
    /// <summary>
    /// A failure while the found position or device row is read (here its document list lookup)
    /// reaches the caller, instead of a half-filled instrument that UpdatePosition or UpdateDevice
    /// would then write back over the stored row.
    /// </summary>
    [Collection("OleDb patched")]
    public class InstrumentReadErrorTests
    {
        /// <summary>
        /// The prefix throws before returning, so the original GetDocumentList body never runs; the
        /// bool return type lets Harmony accept it as a prefix.
        /// </summary>
        private static bool LookupFails() { throw new InvalidOperationException("document list lookup failed"); }

        /// <summary>
        /// T must have nonpublic instance fields named DbIOGeneralExt and command; a wrong name
        /// makes GetField return null and SetValue throw NullReferenceException.
        /// </summary>
        private static T Component<T>(string command)
        {
            var io = (T)FormatterServices.GetUninitializedObject(typeof(T));
            // Keeps the garbage collector from finalizing an object whose constructor never ran.
            GC.SuppressFinalize(io);
            var general = (DbIOGeneralExt)FormatterServices.GetUninitializedObject(typeof(DbIOGeneralExt));
            GC.SuppressFinalize(general);
            // The helper whose GetDocumentList is patched, so the component's call reaches the
            // throwing prefix.
            typeof(T).GetField("DbIOGeneralExt", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(io, general);
            // The command's ExecuteReader is patched by OleDbStandIn, so the read returns that
            // table's row.
            typeof(T).GetField(command, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(io, OleDbStandIn.Command());
            return io;
        }

        /// <summary>One found row, active, with the given key column; every other column is null.</summary>
        private static DataTable Row(string key, params string[] columns)
        {
            var t = new DataTable();
            t.Columns.Add(key, typeof(int));
            t.Columns.Add("ISACTIVE", typeof(int));
            // Columns typed object and never set hold DBNull.Value.
            foreach (string c in columns) t.Columns.Add(c, typeof(object));
            DataRow row = t.NewRow();
            row[key] = 7;
            row["ISACTIVE"] = 1;
            t.Rows.Add(row);
            return t;
        }

        [Fact]
        public void FailedLookupWhileReadingTheFoundRowReachesTheCaller()
        {
            var harmony = new Harmony("InstrumentReadErrorTests");
            // Prefixes apply to every caller in the process until removed in finally.
            harmony.Patch(AccessTools.Method(typeof(DbIOGeneralExt), "GetDocumentList"), new HarmonyMethod(typeof(InstrumentReadErrorTests), "LookupFails"));
            try
            {
                DataTable position = Row("POSCODE", "NAME", "LOCATION", "PRIMMODEL", "PRIMMANUF", "SECNDMODEL", "SECNDMANUF", "TERTMODEL", "TERTMANUF",
                    "PMEDIUM", "PCONNECT", "WORKORDER", "PLANTCODE", "NOTE", "UFTEXT1", "UFTEXT2", "UFTEXT3", "UFTEXT4", "UFTEXT5",
                    "UFBOOLEAN1", "UFBOOLEAN2", "UFBOOLEAN3", "UFBOOLEAN4", "UFBOOLEAN5", "PERSONNAME", "GROUPNAME");
                using (new OleDbStandIn(position))
                {
                    var posIO = Component<DbIOPositionExt>("cmdGetPositionDataByPosID");
                    // Only cmdGetPositionDataByPosID is set on the component, so the instrument
                    // carries a PositionID.
                    var instrument = new PelbeRia { PositionID = "PT-101" };
                    // Assert.Throws matches the exact type, so a wrapped or different exception
                    // also fails the test.
                    Assert.Throws<InvalidOperationException>(() => posIO.GetPositionData(instrument, '/', null, null));
                }

                DataTable device = Row("DEVCODE", "SERNO", "SENSORSERIALNUMBER", "PURCHDATE", "MODELID", "MANUFACTURER", "NOTE",
                    "UFTEXT1", "UFTEXT2", "UFTEXT3", "UFTEXT4", "UFTEXT5", "UFBOOLEAN1", "UFBOOLEAN2", "UFBOOLEAN3", "UFBOOLEAN4", "UFBOOLEAN5",
                    "PERSONNAME", "GROUPNAME");
                using (new OleDbStandIn(device))
                {
                    var devIO = Component<DbIODeviceExt>("cmdGetDeviceDataByDevID");
                    var instrument = new PelbeRia { DeviceID = "SN-1" };
                    Assert.Throws<InvalidOperationException>(() => devIO.GetDeviceData(instrument, null, null));
                }
            }
            finally
            {
                // Removes only patches made under this Harmony id, leaving OleDbStandIn's own
                // patches to its Dispose.
                harmony.UnpatchAll("InstrumentReadErrorTests");
            }
        }

        /// <summary>
        /// Replaces GetProcedureBaseData the same way LookupFails replaces the document list
        /// lookup.
        /// </summary>
        private static bool ProcedureRowFails() { throw new InvalidOperationException("procedure row read failed"); }

        /// <summary>
        /// A failure while the active procedure is read reaches the caller, not null or the
        /// function's inactive procedure in its place.
        /// </summary>
        [Fact]
        public void FailedProcedureReadReachesTheCaller()
        {
            var harmony = new Harmony("InstrumentReadErrorTests.Procedure");
            harmony.Patch(AccessTools.Method(typeof(DbIOCalProcedureExt), "GetProcedureBaseData"), new HarmonyMethod(typeof(InstrumentReadErrorTests), "ProcedureRowFails"));
            try
            {
                // One row with a null LASTCALNTIME for the last calibration query.
                var lastCalibration = new DataTable();
                lastCalibration.Columns.Add("LASTCALNTIME", typeof(object));
                lastCalibration.Rows.Add(DBNull.Value);
                using (new OleDbStandIn(lastCalibration))
                {
                    var io = (DbIOCalProcedureExt)FormatterServices.GetUninitializedObject(typeof(DbIOCalProcedureExt));
                    GC.SuppressFinalize(io);
                    // Both commands read from the same OleDbStandIn.Rows, so a second
                    // ExecuteReader continues from where the first left off.
                    foreach (string command in new[] { "cmdGetLastCalnTime", "cmdSelectProcedure" })
                        typeof(DbIOCalProcedureExt).GetField(command, BindingFlags.Instance | BindingFlags.NonPublic).SetValue(io, OleDbStandIn.Command());
                    Assert.Throws<InvalidOperationException>(() => io.GetProcedureData(new PelbeRia(), true, null, null));
                }
            }
            finally
            {
                // Runs even when an assertion fails, so the patch can't leak into later tests.
                harmony.UnpatchAll("InstrumentReadErrorTests.Procedure");
            }
        }
    }
}
