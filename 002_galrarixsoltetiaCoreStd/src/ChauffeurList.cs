/*
 * List of Chauffeur whose GetById scans with Find and returns the first driver with a matching Id.
 * An id that is not found gives null rather than an exception.
 */
using System;
using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd
{
    public class ChauffeurList : System.Collections.Generic.List<Chauffeur>
    {
        //Constructors
        //************
        public ChauffeurList() : base()
        {
        }

        public ChauffeurList(IEnumerable<Chauffeur> collection) : base(collection)
        {
        }

        public Chauffeur GetById(Int32 id)
        {
            return Find(delegate (Chauffeur it)
            {
                return (it.Id == id);
            });
        }

    }
}
