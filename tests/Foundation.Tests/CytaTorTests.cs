/*
 * Tests the query cache of the Talbedex types: the key built from SQL text and parameter values,
 * the replay of cached rows through TalbedexDbReader, and that a result is kept only once it has
 * been read to its end. Mono lacks OleDb, so the last test uses Harmony prefixes. These skip the
 * OleDbCommand constructor, make ExecuteReader return an uninitialized OleDbDataReader, and
 * redirect that reader's Read, FieldCount, GetName, GetFieldType and GetValues to the static
 * liveRows reader. Each prefix returns false so the real member is skipped, and all patches are
 * removed in the finally block.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Runtime.Serialization;
using CytaTor;
using HarmonyLib;
using Xunit;

namespace Foundation.Tests
{
    public class CytaTorTests
    {
        private const string Sql = "SELECT NAME FROM PERSON WHERE (CODE = ?)";

        /// <summary>
        /// Builds one VarChar parameter named CODE holding the given value, the only part that
        /// differs between the keys compared below.
        /// </summary>
        private static TalbedexParameterCollection Params(object code)
        {
            var p = new TalbedexParameterCollection();
            p.Add("CODE", OleDbType.VarChar, 20, "CODE").Value = code;
            return p;
        }

        [Fact]
        public void CacheKeyMatchesOnSqlAndParameterValues()
        {
            var key = new TalbedexSqlWithParameters(Sql, Params("A1"));
            var same = new TalbedexSqlWithParameters(Sql, Params("A1"));

            // Equal keys must also give equal hash codes. A different parameter value, or SQL that
            // differs only in letter case, makes a different key.
            Assert.Equal(key, same);
            Assert.Equal(key.GetHashCode(), same.GetHashCode());
            Assert.NotEqual(key, new TalbedexSqlWithParameters(Sql, Params("B2")));
            Assert.NotEqual(key, new TalbedexSqlWithParameters(Sql.ToLower(), Params("A1")));
            // A null value never matches, so such a query is never answered from the cache.
            Assert.NotEqual(new TalbedexSqlWithParameters(Sql, Params(null)), new TalbedexSqlWithParameters(Sql, Params(null)));
        }

        [Fact]
        public void CachedResultReplaysRowsThroughTheReader()
        {
            var table = new DataTable();
            table.Columns.Add("CODE", typeof(string));
            table.Columns.Add("N", typeof(int));
            table.Rows.Add("A", 1);
            // The second row's N is DBNull, so the replay is checked for nulls too.
            table.Rows.Add("B", DBNull.Value);
            // The result is made from one reader over the table, then filled through AddRow from a
            // second reader as it moves to each row in turn.
            var result = new TalbedexCachedResult(table.CreateDataReader());
            using (var source = table.CreateDataReader())
            {
                while (source.Read()) result.AddRow(source);
            }

            // The replaying reader finds columns by name, by ordinal or by index and returns typed
            // values. An unknown name throws KeyNotFoundException.
            var reader = new TalbedexDbReader(result);
            Assert.True(reader.Read());
            Assert.Equal("A", reader["CODE"]);
            Assert.Equal(1, reader.GetInt32(reader.GetOrdinal("N")));
            Assert.True(reader.Read());
            Assert.Equal("B", reader.GetString(0));
            Assert.True(reader.IsDBNull(1));
            Assert.False(reader.Read());
            Assert.Throws<System.Collections.Generic.KeyNotFoundException>(() => reader.GetOrdinal("MISSING"));
        }

        // Mono has no OleDb, so the command's live reader hands on the rows of this table.
        private static DataTableReader liveRows;

        /// <summary>
        /// The command's constructor was skipped by a prefix, so its finalizer is suppressed. The
        /// returned reader is created without running any constructor.
        /// </summary>
        private static bool ExecuteOnTable(OleDbCommand __instance, ref OleDbDataReader __result)
        {
            GC.SuppressFinalize(__instance);
            __result = (OleDbDataReader)FormatterServices.GetUninitializedObject(typeof(OleDbDataReader));
            return false;
        }
        /// <summary>
        /// Each of these prefixes sets __result from liveRows, with __0 as the call's first
        /// argument, and returns false so that OleDbDataReader's own member is skipped.
        /// </summary>
        private static bool LiveRead(ref bool __result) { __result = liveRows.Read(); return false; }
        private static bool LiveFieldCount(ref int __result) { __result = liveRows.FieldCount; return false; }
        private static bool LiveName(int __0, ref string __result) { __result = liveRows.GetName(__0); return false; }
        private static bool LiveFieldType(int __0, ref Type __result) { __result = liveRows.GetFieldType(__0); return false; }
        private static bool LiveValues(object[] __0, ref int __result) { __result = liveRows.GetValues(__0); return false; }
        /// <summary>
        /// This prefix only skips the original. It is used for the OleDbCommand constructor and for
        /// OleDbDataReader.Close.
        /// </summary>
        private static bool NoOleDb() { return false; }

        /// <summary>
        /// Counts the rows the reader gives before closing it, so the result is always read to its
        /// end before Close.
        /// </summary>
        private static int RowsRead(TalbedexDbReader reader)
        {
            int n = 0;
            while (reader.Read()) n++;
            reader.Close();
            return n;
        }

        [Fact]
        public void ReaderClosedEarlyLeavesNoPartResultCached()
        {
            var harmony = new Harmony("CytaTorTests");
            Type live = typeof(OleDbDataReader);
            // Every patch is registered under the one Harmony id that the finally block uses to
            // remove them all.
            harmony.Patch(AccessTools.Constructor(typeof(OleDbCommand), new[] { typeof(string), typeof(OleDbConnection), typeof(OleDbTransaction) }), new HarmonyMethod(typeof(CytaTorTests), "NoOleDb"));
            harmony.Patch(AccessTools.Method(typeof(OleDbCommand), "ExecuteReader", new[] { typeof(CommandBehavior) }), new HarmonyMethod(typeof(CytaTorTests), "ExecuteOnTable"));
            harmony.Patch(AccessTools.Method(live, "Read"), new HarmonyMethod(typeof(CytaTorTests), "LiveRead"));
            harmony.Patch(AccessTools.PropertyGetter(live, "FieldCount"), new HarmonyMethod(typeof(CytaTorTests), "LiveFieldCount"));
            harmony.Patch(AccessTools.Method(live, "GetName"), new HarmonyMethod(typeof(CytaTorTests), "LiveName"));
            harmony.Patch(AccessTools.Method(live, "GetFieldType"), new HarmonyMethod(typeof(CytaTorTests), "LiveFieldType"));
            harmony.Patch(AccessTools.Method(live, "GetValues"), new HarmonyMethod(typeof(CytaTorTests), "LiveValues"));
            harmony.Patch(AccessTools.Method(live, "Close"), new HarmonyMethod(typeof(CytaTorTests), "NoOleDb"));
            try
            {
                const string sql = "SELECT NAME FROM PERSON ORDER BY NAME";
                var table = new DataTable();
                table.Columns.Add("NAME", typeof(string));
                table.Rows.Add("A");
                table.Rows.Add("B");

                liveRows = table.CreateDataReader();
                // The first run reads one of the two rows and then closes. Had that partial result
                // been kept, the second run would give 1 row instead of 2.
                var first = new TalbedexDbCommand(sql, null, null).ExecuteReader();
                Assert.True(first.Read());
                first.Close();

                // This is a fresh reader over the same two rows, since the earlier one was left
                // partly read.
                liveRows = table.CreateDataReader();
                Assert.Equal(2, RowsRead(new TalbedexDbCommand(sql, null, null).ExecuteReader()));
                // Read to its end, the result is kept and the next run is answered from it.
                liveRows = new DataTable().CreateDataReader();
                Assert.Equal(2, RowsRead(new TalbedexDbCommand(sql, null, null).ExecuteReader()));
            }
            finally
            {
                // Removing the patches even when an assertion fails gives later tests the real
                // OleDb members back.
                harmony.UnpatchAll("CytaTorTests");
            }
        }
    }
}
