/*
 * Checks the ReadDb getters on a one-row reader: typed reads by column name, the defaults they
 * return for DBNull, and the static IsOracle mode, in which numbers and flags are read as
 * decimals.
 */
using System;
using System.Data;
using AldeNex;
using Xunit;

namespace Foundation.Tests
{
    public class ReadDbTests
    {
        /// <summary>
        /// Arguments come in threes (name, type, value), one column each, so their count must be a
        /// multiple of three. The returned reader is already positioned on the single row.
        /// </summary>
        private static IDataReader OneRow(params object[] columnsAndValues)
        {
            var table = new DataTable();
            var values = new object[columnsAndValues.Length / 3];
            for (int i = 0; i < columnsAndValues.Length; i += 3)
            {
                table.Columns.Add((string)columnsAndValues[i], (Type)columnsAndValues[i + 1]);
                values[i / 3] = columnsAndValues[i + 2];
            }
            table.Rows.Add(values);
            var reader = table.CreateDataReader();
            reader.Read();
            return reader;
        }

        [Fact]
        public void GettersReadValuesAndGiveDefaultsForNulls()
        {
            var r = OneRow("N", typeof(int), 7, "NN", typeof(int), DBNull.Value,
                           "S", typeof(string), "abc", "SN", typeof(string), DBNull.Value,
                           "D", typeof(double), 2.5, "DN", typeof(double), DBNull.Value,
                           "B", typeof(bool), true, "Y1", typeof(byte), (byte)1, "Y2", typeof(byte), (byte)2,
                           "T", typeof(DateTime), new DateTime(2020, 1, 2), "TN", typeof(DateTime), DBNull.Value);

            // DBNull gives each getter's default: 0 or the given -1 for integers, null for
            // strings, NaN for doubles, false for flags and DateTime.MinValue for dates. A byte
            // flag reads as true for 1 and false for 2.
            Assert.Equal(7, ReadDb.GetInt32(r, "N"));
            Assert.Equal(-1, ReadDb.GetInt32(r, "NN", -1));
            Assert.Equal(0, ReadDb.GetInt32(r, "NN"));
            Assert.Equal("abc", ReadDb.GetString(r, "S"));
            Assert.Null(ReadDb.GetString(r, "SN"));
            Assert.Equal(2.5, ReadDb.GetDouble(r, "D"));
            Assert.True(double.IsNaN(ReadDb.GetDouble(r, "DN")));
            Assert.True(ReadDb.GetBool(r, "B"));
            Assert.True(ReadDb.GetBool(r, "Y1"));
            Assert.False(ReadDb.GetBool(r, "Y2"));
            Assert.False(ReadDb.GetBool(r, "NN"));
            Assert.Equal(new DateTime(2020, 1, 2), ReadDb.GetDateTime(r, "T"));
            Assert.Equal(DateTime.MinValue, ReadDb.GetDateTime(r, "TN"));
            Assert.True(ReadDb.IsNull(r, "SN"));
        }

        [Fact]
        public void OracleModeReadsNumbersAndFlagsAsDecimals()
        {
            var r = OneRow("N", typeof(decimal), 3.7m, "NN", typeof(decimal), DBNull.Value,
                           "F1", typeof(decimal), 1m, "F0", typeof(decimal), 0m);
            // IsOracle is static, so it is set back in finally even when an assertion fails, which
            // keeps later reads in normal mode.
            ReadDb.IsOracle = true;
            try
            {
                // 3.7 is read as 3, not rounded up to 4. GetUInt32 returns that 3 rather than its
                // default of 9, because the value is not null.
                Assert.Equal(3, ReadDb.GetInt32(r, "N"));
                Assert.Equal(0, ReadDb.GetInt32(r, "NN"));
                Assert.Equal(3u, ReadDb.GetUInt32(r, "N", 9u));
                Assert.True(ReadDb.GetBool(r, "F1"));
                Assert.False(ReadDb.GetBool(r, "F0"));
            }
            finally
            {
                ReadDb.IsOracle = false;
            }
        }
    }
}
