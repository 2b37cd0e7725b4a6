namespace CalteRix
{
	/// <summary>
	/// One client of the connection service's client list, as shown in the connection combo.
	/// </summary>
	internal class ClientListItem
	{
		public readonly Vellelia.CWSI.Domain.CommonApi.Entities.Client Client;

		public ClientListItem(Vellelia.CWSI.Domain.CommonApi.Entities.Client client)
		{
			Client = client;
		}

		public override string ToString()
		{
			return string.IsNullOrEmpty(Client.Description) ? Client.Id : Client.Description;
		}
	}
}
