using System;

namespace ValleRo
{
	/// <summary>
	/// Presentation client should implement this interface if
	/// the data it shows should be kept updated from DataProvider
	/// (data can be changed also in other databases)
	/// </summary>
    public interface IDataAwareClientControl
	{
        /// <summary>
        /// OneWay, so the server does not wait for the client and any exception the client throws
        /// is not passed back to the server.
        /// </summary>
        [System.Runtime.Remoting.Messaging.OneWay()]
        void ForceUpdate();
	}

	/// <summary>
	/// Change-notification contract: clients register, the provider signals updates, and timestamps
	/// tell whether the source data has changed since the client last read it.
	/// </summary>
	public interface IDataAware
	{
        void RegisterClient(IDataAwareClientControl client);
        void SignalUpdate();
        System.DateTime SourceDataChangedTimeStamp { get; set; }
        System.DateTime GetServerTimeStamp();

        /// <summary>
        /// Updates held between FreezeUpdates and AllowUpdates are delivered only when doOldUpdates
        /// is true; otherwise they are dropped.
        /// </summary>
        void FreezeUpdates();
        void AllowUpdates(bool doOldUpdates);
    }
}
