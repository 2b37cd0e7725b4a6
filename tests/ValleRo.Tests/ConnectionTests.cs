/*
 * Checks the database connection list and the connection strings built from its entries. The list
 * survives an XmlSerializer round trip and is searched by name. The keys in each string depend on
 * IsOracle, Windows authentication and password encryption. Strings are parsed back with
 * DbConnectionStringBuilder, so key order and quoting do not matter.
 */
using System.Data.Common;
using System.IO;
using System.Xml.Serialization;
using ValleRo;
using Xunit;

namespace ValleRo.Tests
{
	public class ConnectionTests
	{
		[Fact]
		public void ConnectionList_SavedToXmlAndLoaded_FindsEntryByName()
		{
			// The application server keeps the list in DatabaseConnections.xml through XmlSerializer.
			ConnectionList list = new ConnectionList();
			list.AddConnection(new Connection("Plant A", "srv1\\SQL01", "SQLOLEDB.1", "sa", "pw", "PLANTA", false));
			list.AddConnection(new Connection("Plant B", "", "OraOLEDB.Oracle.1", "scott", "tiger", "ORCL", false));

			string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
			XmlSerializer serializer = new XmlSerializer(typeof(ConnectionList));
			try
			{
				using (StreamWriter writer = new StreamWriter(file))
					serializer.Serialize(writer, list);
				ConnectionList loaded;
				using (StreamReader reader = new StreamReader(file))
					loaded = (ConnectionList)serializer.Deserialize(reader);

				Assert.Equal(2, loaded.Count());
				// The name search ignores case: the lower-case name finds the entry saved as Plant
				// B, and an unknown name gives null.
				Connection found = loaded.GetConnectionByName("plant b");
				Assert.NotNull(found);
				Assert.Equal("ORCL", found.DbName);
				Assert.Equal("scott", found.User);
				Assert.Null(loaded.GetConnectionByName("Plant C"));
			}
			finally
			{
				File.Delete(file);
			}
		}

		[Fact]
		public void GetConnectionString_SqlServerEntry_NamesServerAndCatalog()
		{
			// With PCrypt set, the stored password is its EncryptRijndael form, and the connection
			// string carries the plain password.
			Connection sqlServer = new Connection("Plant A", "srv1\\SQL01", "SQLOLEDB.1", "sa", Helpers.EncryptRijndael("s3cret"), "PLANTA", false);
			sqlServer.PCrypt = true;
			DbConnectionStringBuilder built = new DbConnectionStringBuilder();
			built.ConnectionString = sqlServer.GetConnectionString();

			Assert.False(sqlServer.IsOracle());
			Assert.Equal("SQLOLEDB.1", built["Provider"]);
			Assert.Equal("srv1\\SQL01", built["Data Source"]);
			Assert.Equal("PLANTA", built["Initial Catalog"]);
			Assert.Equal("sa", built["User ID"]);
			Assert.Equal("s3cret", built["Password"]);

			// Windows authentication switches to Integrated Security=SSPI and leaves the password
			// out.
			sqlServer.WinAuth = true;
			built.ConnectionString = sqlServer.GetConnectionString();
			Assert.Equal("SSPI", built["Integrated Security"]);
			Assert.False(built.ContainsKey("Password"));
		}

		[Fact]
		public void GetConnectionString_OracleEntry_UsesServiceAsDataSource()
		{
			// For this kind of entry the server argument is not used. Data Source is the DbName,
			// and neither a catalog nor integrated security is written.
			Connection oracle = new Connection("Plant B", "ignored", "OraOLEDB.Oracle.1", "scott", "tiger", "ORCL", true);
			DbConnectionStringBuilder built = new DbConnectionStringBuilder();
			built.ConnectionString = oracle.GetConnectionString();

			Assert.True(oracle.IsOracle());
			Assert.Equal("ORCL", built["Data Source"]);
			Assert.Equal("scott", built["User ID"]);
			Assert.Equal("tiger", built["Password"]);
			Assert.False(built.ContainsKey("Initial Catalog"));
			Assert.False(built.ContainsKey("Integrated Security"));
		}
	}
}
