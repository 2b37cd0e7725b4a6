using Vellelia.CWSI.Domain.CommonApi;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
	/// <summary>
	/// Input event handler for message arriving from the network.
	/// </summary>
	public delegate void RoutingEventHandler(
		object sender, CWSIMessageArgs e);
}
