/*
 * Driver entity holding only an integer Id and a label, both auto-properties with no checks.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class Chauffeur
    {
        #region Attributes

        public Int32 Id { get; set; }
        public string Libelle { get; set; }

       
        #endregion
        #region Constructors & Destructor

        public Chauffeur()
        {
        }


        #endregion

    }
}
