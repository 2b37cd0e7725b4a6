using System;
using System.Data.Common;
using System.IO;
using System.Xml.Serialization;

namespace ValleRo
{
	/// <summary>
	/// One database the client or server can open: an entry of DatabaseConnections.xml, or the
	/// single connection file of a stand-alone client. The password P is kept encrypted when PCrypt
	/// is set.
	/// </summary>
	[Serializable()]
	public class Connection
	{
		/// <summary>
		/// Name of the connection file in the user's application data folder.
		/// </summary>
		public const string DefaultFileName = "DatabaseConnection.xml";

		/// <summary>
		/// The provider of SQL Server databases; any provider naming Oracle opens an Oracle database.
		/// </summary>
		public const string SqlServerProvider = "SQLOLEDB.1";

		/// <summary>
		/// Set when no licence key is found: the database is used as the limited evaluation version.
		/// </summary>
		public static bool LimitedDemoVersionDb = false;

		/// <summary>
		/// Set for the light edition, which has no older installations to take a connection file from.
		/// </summary>
		public static bool LightELVILIXVersion = false;

		public Connection()
		{
			VisibleName = "";
			Host = "";
			Provider = "";
			User = "";
			P = "";
			DbName = "";
		}

		public Connection(string visibleName, string host, string provider, string user, string password, string dbName, bool winAuth)
		{
			VisibleName = visibleName;
			Host = host;
			Provider = provider;
			User = user;
			P = password;
			DbName = dbName;
			WinAuth = winAuth;
		}

		/// <summary>
		/// The name shown in the database lists.
		/// </summary>
		public string VisibleName { get; set; }
		/// <summary>
		/// The database server (SQL Server data source).
		/// </summary>
		public string Host { get; set; }
		/// <summary>
		/// The OLE DB provider, for example "SQLOLEDB.1" or "OraOLEDB.Oracle.1".
		/// </summary>
		public string Provider { get; set; }
		public string User { get; set; }
		/// <summary>
		/// The password; encrypted with Helpers.EncryptRijndael when PCrypt is true.
		/// </summary>
		public string P { get; set; }
		public bool PCrypt { get; set; }
		/// <summary>
		/// The SQL Server database, or the Oracle service (TNS) name.
		/// </summary>
		public string DbName { get; set; }
		/// <summary>
		/// SQL Server only: log in with the Windows account instead of User and P.
		/// </summary>
		public bool WinAuth { get; set; }

		public bool IsOracle()
		{
			return Provider != null && Provider.ToUpperInvariant().Contains("ORA");
		}

		/// <summary>
		/// The OLE DB connection string of the database.
		/// </summary>
		public string GetConnectionString()
		{
			DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
			string password = PCrypt ? Helpers.DecryptRijndael(P) : P;
			builder["Provider"] = Provider;
			if (!IsOracle())
			{
				if (WinAuth)
				{
					builder["Integrated Security"] = "SSPI";
				}
				else
				{
					builder["User ID"] = User;
					builder["Password"] = password;
				}
				builder["Initial Catalog"] = DbName;
				builder["Data Source"] = Host;
				builder["Use Procedure for Prepare"] = 1;
				builder["Auto Translate"] = true;
				builder["Packet Size"] = 4096;
				builder["Use Encryption for Data"] = false;
				builder["Tag with column collation when possible"] = false;
			}
			else
			{
				builder["User ID"] = User;
				builder["Password"] = password;
				builder["OLEDB.NET"] = true;
				builder["spprmslob"] = true;
				builder["ndatatype"] = true;
				builder["PLSQLRSet"] = true;
				builder["Data Source"] = DbName;
			}
			return builder.ConnectionString;
		}

		public static Connection ReadFromFile(string fileName)
		{
			XmlSerializer serializer = new XmlSerializer(typeof(Connection));
			using (StreamReader reader = new StreamReader(fileName))
			{
				return (Connection)serializer.Deserialize(reader);
			}
		}

		public void WriteToFile(string fileName)
		{
			XmlSerializer serializer = new XmlSerializer(typeof(Connection));
			using (StreamWriter writer = new StreamWriter(fileName))
			{
				serializer.Serialize(writer, this);
			}
		}

		public override string ToString()
		{
			return VisibleName;
		}
	}
}
