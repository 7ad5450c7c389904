/*
 * List of ClientType whose GetById takes an Int16 code, the same type as IdClientType. It returns
 * the first entry with that code, or null.
 */
using System;
using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd
{
    public class ClientTypeList : System.Collections.Generic.List<ClientType>
    {
        //Constructors
        //************
        public ClientTypeList() : base()
        {
        }

        public ClientTypeList(IEnumerable<ClientType> collection) : base(collection)
        {
        }

        public ClientType GetById(Int16 id)
        {
            return Find(delegate (ClientType it)
            {
                return (it.IdClientType == id);
            });
        }

    }
}
