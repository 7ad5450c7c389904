/*
 * List of complete invoices that can be searched by header id or by invoice number, both read from
 * each element's FactEntete.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Facture2018List : List<Facture2018>
    {
        #region constructeurs

        public Facture2018List() : base() { }
        public Facture2018List(IEnumerable<Facture2018> collection) : base(collection) { }
        #endregion
        
        /// <summary>
        /// Scans in list order and returns the first invoice whose header Id matches, or null. Each
        /// invoice checked before a match must have FactEntete set, or the property access throws
        /// NullReferenceException.
        /// </summary>
        public Facture2018 GetByIdEntete(int _idEntete)
        {
            return Find(delegate(Facture2018 it)
            {
                return it.FactEntete.Id == _idEntete;
            });
        }

        /// <summary>
        /// Uses string equality, which is ordinal and case-sensitive. A null _numFacture matches an
        /// invoice whose NumFacture is null.
        /// </summary>
        public Facture2018 GetByNumFacture(string _numFacture)
        {
            return Find(delegate(Facture2018 it)
            {
                return it.FactEntete.NumFacture == _numFacture;
            });
        }
    }
}
