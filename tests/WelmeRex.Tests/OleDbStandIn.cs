/*
 * Lets OleDb code run without a provider: Harmony prefixes on command, parameter and reader
 * members return false, so the original bodies never run and each result is taken from static
 * state. Creating an instance loads a table into Rows, clears Written and Executed and applies the
 * patches; Dispose removes them. Because that state is static and patches apply process-wide, only
 * one instance may be active. A parameter looked up by name stores that name in parameterName, and
 * the next set_Value records its value under that name, so each value must be set right after its
 * lookup.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Runtime.Serialization;
using HarmonyLib;
using Xunit;

namespace WelmeRex.Tests
{
    /// <summary>Tests that patch OleDb run one at a time, beside no other test.</summary>
    [CollectionDefinition("OleDb patched", DisableParallelization = true)]
    public class OleDbPatchedCollection
    {
    }

    /// <summary>
    /// Mono has no OleDb, so while this is in use the commands answer from here: a reader hands on
    /// the rows of Rows, each parameter value set is kept in Written by parameter name, and
    /// ExecuteNonQuery adds a copy of Written to Executed.
    /// </summary>
    public sealed class OleDbStandIn : IDisposable
    {
        /// <summary>
        /// One reader answers every command and every OleDbDataReader object, because each patched
        /// reader call goes here.
        /// </summary>
        public static DataTableReader Rows;
        /// <summary>
        /// Setting the same parameter name twice keeps only the later value.
        /// </summary>
        public static readonly Dictionary<string, object> Written = new Dictionary<string, object>();
        /// <summary>
        /// Each entry is a copy, so parameter values set later don't change it.
        /// </summary>
        public static readonly List<Dictionary<string, object>> Executed = new List<Dictionary<string, object>>();
        private static string parameterName;
        /// <summary>
        /// Its own id lets Dispose remove only these patches.
        /// </summary>
        private readonly Harmony harmony = new Harmony("WelmeRex.Tests.OleDbStandIn");

        public OleDbStandIn(DataTable rows)
        {
            // A new reader starts before the first row, so the first Read moves onto it.
            Rows = rows.CreateDataReader();
            Written.Clear();
            Executed.Clear();
            Type cmd = typeof(OleDbCommand), rdr = typeof(OleDbDataReader);
            Patch(AccessTools.DeclaredMethod(cmd, "get_Parameters"), "Parameters");
            Patch(AccessTools.Method(typeof(OleDbParameterCollection), "get_Item", new[] { typeof(string) }), "Parameter");
            // Code that enumerates the parameter collection sees no parameters.
            Patch(AccessTools.Method(typeof(OleDbParameterCollection), "GetEnumerator"), "NoParameters");
            Patch(AccessTools.DeclaredMethod(typeof(OleDbParameter), "set_Value"), "SetValue");
            Patch(AccessTools.Method(cmd, "ExecuteReader", new Type[0]), "Reader");
            Patch(AccessTools.Method(cmd, "ExecuteReader", new[] { typeof(CommandBehavior) }), "Reader");
            Patch(AccessTools.Method(cmd, "ExecuteNonQuery"), "NonQuery");
            Patch(AccessTools.Method(rdr, "Read"), "Read");
            Patch(AccessTools.Method(rdr, "GetOrdinal"), "Ordinal");
            Patch(AccessTools.Method(rdr, "IsDBNull"), "IsNull");
            Patch(AccessTools.Method(rdr, "GetDouble"), "Double");
            Patch(AccessTools.Method(rdr, "GetInt32"), "Int32");
            Patch(AccessTools.Method(rdr, "get_Item", new[] { typeof(string) }), "Item");
            Patch(AccessTools.DeclaredMethod(rdr, "get_IsClosed"), "IsClosed");
            Patch(AccessTools.Method(rdr, "Close"), "Close");
        }

        /// <summary>A command of the component under test, kept from the finalizer OleDb lacks.</summary>
        public static OleDbCommand Command()
        {
            // Made with the real constructor; every call made on it goes to the prefixes.
            var command = new OleDbCommand();
            GC.SuppressFinalize(command);
            return command;
        }

        private void Patch(System.Reflection.MethodBase original, string prefix)
        {
            // The prefix is found by name among this class's private static methods.
            harmony.Patch(original, new HarmonyMethod(typeof(OleDbStandIn), prefix));
        }

        public void Dispose()
        {
            harmony.UnpatchAll("WelmeRex.Tests.OleDbStandIn");
        }

        /// <summary>
        /// Objects made without a constructor; only their patched members are ever called.
        /// </summary>
        private static T New<T>() { return (T)FormatterServices.GetUninitializedObject(typeof(T)); }
        private static bool Parameters(ref OleDbParameterCollection __result) { __result = New<OleDbParameterCollection>(); return false; }
        /// <summary>
        /// Harmony passes the method's first argument as __0.
        /// </summary>
        private static bool Parameter(string __0, ref OleDbParameter __result) { parameterName = __0; __result = New<OleDbParameter>(); return false; }
        private static bool NoParameters(ref IEnumerator __result) { __result = new object[0].GetEnumerator(); return false; }
        private static bool SetValue(object __0) { Written[parameterName] = __0; return false; }
        private static bool Reader(ref OleDbDataReader __result) { __result = New<OleDbDataReader>(); return false; }
        /// <summary>
        /// Reports one affected row every time.
        /// </summary>
        private static bool NonQuery(ref int __result) { Executed.Add(new Dictionary<string, object>(Written)); __result = 1; return false; }
        private static bool Read(ref bool __result) { __result = Rows.Read(); return false; }
        private static bool Ordinal(string __0, ref int __result) { __result = Rows.GetOrdinal(__0); return false; }
        private static bool IsNull(int __0, ref bool __result) { __result = Rows.IsDBNull(__0); return false; }
        /// <summary>
        /// Convert lets stored ints serve as doubles, so 2 reads as 2.0; a DBNull value throws
        /// InvalidCastException.
        /// </summary>
        private static bool Double(int __0, ref double __result) { __result = Convert.ToDouble(Rows.GetValue(__0)); return false; }
        private static bool Int32(int __0, ref int __result) { __result = Convert.ToInt32(Rows.GetValue(__0)); return false; }
        private static bool Item(string __0, ref object __result) { __result = Rows[__0]; return false; }
        private static bool IsClosed(ref bool __result) { __result = Rows.IsClosed; return false; }
        /// <summary>
        /// Closes the shared reader itself, so reading through another command afterwards fails.
        /// </summary>
        private static bool Close() { Rows.Close(); return false; }
    }
}
