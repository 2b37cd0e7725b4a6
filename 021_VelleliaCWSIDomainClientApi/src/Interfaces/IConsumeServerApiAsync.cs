/*
 * Declares the asynchronous consumer-side server contract: connecting, fetching the server's
 * client list, shutting down and raising a reconnect notification event.
 */
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
	/// <summary>
	/// Defines the (asynchronous) consumer side methods for interacting with a server.
	/// </summary>
	public interface IConsumeServerApiAsync
	{
		/// <summary>
		/// This is the only synchronous member and the only one with no CancellationToken form.
		/// </summary>
		void Shutdown();

		Task<ClientList> GetServerClientListAsync(ClientListRequest clientListRequest);
		Task<ClientList> GetServerClientListAsync(ClientListRequest clientListRequest, CancellationToken cancellationToken);

		Task<Status> ConnectAsync();
		Task<Status> ConnectAsync(CancellationToken cancellationToken);

		event EventHandler<ReconnectEventArgs> NotifyReconnectEvent;
	}
}
