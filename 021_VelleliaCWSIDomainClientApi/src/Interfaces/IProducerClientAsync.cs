using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;
using System;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
	/// <summary>
	/// Represents a CWSI Producer client, which is the second component of a CWSI communication channel.
	/// This class is responsible for providing the creation and configuration functionality, as well as network communication
	/// with the Server (the first component).
	/// Consumer requests Client actions by communicating with this object.
	///	This object request Producer side to fulfill those actions and returns the responses to Consumer. 
	/// It also provides other asynchronous communication functionality from Producer to Consumer.
	/// </summary>
	public interface IProducerClientAsync : IConsumeServerApiAsync, IDisposable
	{
		/// <summary>
		/// Gets the CWSI client connection information.
		/// </summary>
		ICWSIClientConnectionInfo ConnectionInfo { get; }

		/// <summary>
		/// Gets the CWSI client configuration.
		/// </summary>
		ICWSIClientConfiguration Configuration { get; }
	}
}
