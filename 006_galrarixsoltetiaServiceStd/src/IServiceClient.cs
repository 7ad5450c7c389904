/*
 * Declares insert, update, delete, list, by-id and maximum-id operations for Client records, plus
 * GetInfosUserLogiciel, which takes no argument and returns a single Client.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceClient
    {
        int InsertClient(Client _client);
        int UpdateClient(Client _client);
        int DeleteClient(Client _client);
        ClientList GetClientList();
        Client GetClientById(int _idClient);
        Client GetInfosUserLogiciel();
        int GetMaxId();
    }
}
