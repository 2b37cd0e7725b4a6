using System;
using System.Data;
using System.Data.OleDb;
using CytaTor;
using Xunit;

namespace Foundation.Tests
{
    public class CytaTorTests
    {
        private const string Sql = "SELECT NAME FROM PERSON WHERE (CODE = ?)";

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
            table.Rows.Add("B", DBNull.Value);
            var result = new TalbedexCachedResult(table.CreateDataReader());
            using (var source = table.CreateDataReader())
            {
                while (source.Read()) result.AddRow(source);
            }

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
    }
}
