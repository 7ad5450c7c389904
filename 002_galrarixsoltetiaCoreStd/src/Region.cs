/*
 * Describes a region with a short id, a name and a RegionLimitrophe string, plus a list type that
 * finds regions by id. LibelleCbo is computed from NomRegion on every read. Departement.IdRegion
 * and Adresse.IdRegion hold the same short id that RegionList.GetById expects.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Region
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdRegion;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomRegion;

        /// <summary>
        /// Kept as one string, which this class neither parses nor checks.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_RegionLimitrophe;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LibelleCbo;

        public short IdRegion
        {
            get
            {
                return m_IdRegion;
            }
            set
            {
                m_IdRegion = value;
            }
        }

        public string NomRegion
        {
            get
            {
                return m_NomRegion;
            }
            set
            {
                m_NomRegion = value;
            }
        }

        public string RegionLimitrophe
        {
            get
            {
                return m_RegionLimitrophe;
            }
            set
            {
                m_RegionLimitrophe = value;
            }
        }
        /// <summary>
        /// The getter returns NomRegion upper-cased on each read, so "Bretagne" becomes "BRETAGNE".
        /// NomRegion must be set first, because a null name makes ToUpper throw
        /// NullReferenceException.
        /// </summary>
        public string LibelleCbo
        {
            get
            {
                return this.NomRegion.ToUpper();
            }
            set
            {
                m_LibelleCbo = value;
            }
        }

    }

    public class RegionList : System.Collections.Generic.List<Region>
    {

        public RegionList()
        {
        }

        public RegionList(System.Collections.Generic.IEnumerable<Region> collection) : base(collection)
        {

        }
        /// <summary>
        /// Returns the first region in list order with a matching IdRegion, or null when none
        /// matches.
        /// </summary>
        public Region GetById(short id)
        {
            return this.Find(it => it.IdRegion == id);
        }
    }
}
