/*
 * List of Client searched by idClient. GetById returns the first client whose idClient equals the
 * id, or null when the list holds none.
 */
using System;
using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd
{
    public class ClientList : System.Collections.Generic.List<Client>
    {
        //Constructors
        //************
        public ClientList() : base()
        {
        }

        public ClientList(IEnumerable<Client> collection) : base(collection)
        {
        }

        public Client GetById(Int32 id)
        {
            return Find(delegate (Client it)
            {
                return (it.idClient == id);
            });
        }

    }
}
