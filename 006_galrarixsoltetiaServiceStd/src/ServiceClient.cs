using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.Data;


namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Explicit interface implementation over ClientData; GetInfosUserLogiciel returns a Client
	/// built by getInfosUserLogiciel.
	/// </summary>
	public class ServiceClient : IServiceClient
	{
		int IServiceClient.InsertClient(Client _client)
		{
			return mdDataStd.ClientData.Insert(_client);
		}
		ClientList IServiceClient.GetClientList()
		{
			return mdDataStd.ClientData.GetClientList();
		}
		Client IServiceClient.GetClientById(int _idClient)
		{
			return mdDataStd.ClientData.GetClientByIdClient(_idClient);
		}
		Client IServiceClient.GetInfosUserLogiciel()
		{
			return mdDataStd.ClientData.getInfosUserLogiciel();
		}
		int IServiceClient.UpdateClient(Client _client)
		{
			return mdDataStd.ClientData.Update(_client);
		}
		int IServiceClient.DeleteClient(Client _client)
		{
			return mdDataStd.ClientData.Delete(_client);
		}
		int IServiceClient.GetMaxId()
		{
			return mdDataStd.ClientData.GetMaxId();
		}
	}
}
