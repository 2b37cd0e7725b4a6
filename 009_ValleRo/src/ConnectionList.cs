using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace ValleRo
{
	/// <summary>
	/// The databases offered by the application server: the XmlSerializer data of
	/// DatabaseConnections.xml.
	/// </summary>
	[Serializable()]
	public class ConnectionList
	{
		private List<Connection> connections = new List<Connection>();

		[XmlArray("Connections")]
		[XmlArrayItem("Connection")]
		public Connection[] Connections
		{
			get { return connections.ToArray(); }
			set { connections = value == null ? new List<Connection>() : new List<Connection>(value); }
		}

		public int Count()
		{
			return connections.Count;
		}

		public void AddConnection(Connection connection)
		{
			connections.Add(connection);
		}

		/// <summary>
		/// The connection with the given visible name, ignoring case, or null.
		/// </summary>
		public Connection GetConnectionByName(string visibleName)
		{
			foreach (Connection connection in connections)
			{
				if (string.Equals(connection.VisibleName, visibleName, StringComparison.OrdinalIgnoreCase))
					return connection;
			}
			return null;
		}
	}
}
