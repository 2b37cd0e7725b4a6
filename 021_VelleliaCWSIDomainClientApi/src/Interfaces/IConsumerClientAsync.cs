using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;
using System;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
	/// <summary>
	/// Represents a CWSI Consumer client, which is the first component of a CWSI communication channel.
	/// This class is responsible for providing the creation and configuration functionality, as well as network communication.
	/// It contains the Consumer operations that are specific to Client API.
	/// </summary>
	public interface IConsumerClientAsync : IConsumeClientApiAsync, IConsumeServerApiAsync, IDisposable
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
