/*
 * Implements IServiceClient by passing each call unchanged to the static ClientData methods in the
 * Data alias.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;


namespace galrarix.soltetia.ServiceStd
{
	public class ServiceClient : IServiceClient
	{
		int IServiceClient.InsertClient(Client _client)
		{
			return Data.ClientData.Insert(_client);
		}
		ClientList IServiceClient.GetClientList()
		{
			return Data.ClientData.GetClientList();
		}
		Client IServiceClient.GetClientById(int _idClient)
		{
			return Data.ClientData.GetClientByIdClient(_idClient);
		}
		/// <summary>
		/// Reads the software user's client record through getInfosUserLogiciel instead of looking
		/// it up by id.
		/// </summary>
		Client IServiceClient.GetInfosUserLogiciel()
		{
			return Data.ClientData.getInfosUserLogiciel();
		}
		int IServiceClient.UpdateClient(Client _client)
		{
			return Data.ClientData.Update(_client);
		}
		int IServiceClient.DeleteClient(Client _client)
		{
			return Data.ClientData.Delete(_client);
		}
		int IServiceClient.GetMaxId()
		{
			return Data.ClientData.GetMaxId();
		}
	}
}
