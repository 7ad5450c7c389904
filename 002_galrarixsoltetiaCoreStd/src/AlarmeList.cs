/*
 * Typed list of Alarme. GetAlarmeByIdEvt returns the first alarm in list order whose IdEvt equals
 * the id, or null when none matches or the list is empty.
 */
using System;
using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd
{
    public class AlarmeList : System.Collections.Generic.List<Alarme>
    {
        //Constructors
        //************
        public AlarmeList() : base()
        {
        }

        public AlarmeList(IEnumerable<Alarme> collection) : base(collection)
        {
        }
        public Alarme GetAlarmeByIdEvt(Int32 id)
        {
            return Find(delegate (Alarme it)
            {
                return (it.IdEvt == id);
            });
        }

    }
}
