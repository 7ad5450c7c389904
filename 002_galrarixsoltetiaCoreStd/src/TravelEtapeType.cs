/*
 * Pairs a short type code with its display label and keeps such pairs in a list searchable by
 * code. TravelEtapeTypeEnumTools builds these entries from enum values and their labels.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class TravelEtapeType
    {
        #region fields
        private short m_IdType;
        private string m_Libelle;
        #endregion

        public short IdType
        {
            get
            {
                return m_IdType;
            }
            set
            {
                m_IdType = value;
            }
        }
        public string Libelle
        {
            get
            {
                return m_Libelle;
            }
            set
            {
                m_Libelle = value;
            }
        }
    }
    public class TravelEtapeTypeList : List<TravelEtapeType>
    {
        #region constructors
        public TravelEtapeTypeList()
            : base()
        {
        }
        public TravelEtapeTypeList(IEnumerable<TravelEtapeType> collection)
            : base(collection)
        {
        }
        #endregion
        #region getById
        /// <summary>
        /// Get an element in the list based on the identifier 
        /// </summary>
        /// <param name="id">id</param>
        /// <returns>Element found in the list</returns>
        public TravelEtapeType GetById(short id)
        {
            // Find scans in order and returns the first entry whose IdType equals id, or null when
            // none does. With duplicate codes, later entries are never returned.
            return Find(new Predicate<TravelEtapeType>(delegate(TravelEtapeType it) { return it.IdType == id; }));
        }
        #endregion
    }
}
