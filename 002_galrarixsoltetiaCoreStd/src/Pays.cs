/*
 * Describes a country with a short id, a code and French and English labels, plus a list type that
 * finds countries by id or by French label. LibelleCbo is computed on read from LibelleFR. IdPays
 * is short to match Adresse.IdPays and the argument of PaysList.GetById.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Pays
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdPays;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodePays;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LibelleFR;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LibelleEN;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LibelleCbo;

        public short IdPays
        {
            get
            {
                return m_IdPays;
            }
            set
            {
                m_IdPays = value;
            }
        }

        public string CodePays
        {
            get
            {
                return m_CodePays;
            }
            set
            {
                m_CodePays = value;
            }
        }

        public string LibelleFR
        {
            get
            {
                return m_LibelleFR;
            }
            set
            {
                m_LibelleFR = value;
            }
        }

        public string LibelleEN
        {
            get
            {
                return m_LibelleEN;
            }
            set
            {
                m_LibelleEN = value;
            }
        }

        /// <summary>
        /// Returns LibelleFR upper-cased with the current culture, or an empty string when
        /// LibelleFR is null, so reading it does not throw for a missing label. For example,
        /// "Italie" reads as "ITALIE".
        /// </summary>
        public string LibelleCbo
        {
            get
            {
                if (LibelleFR != null)
                    return LibelleFR.ToUpper();
                else
                    return string.Empty;
            }
            set
            {
                m_LibelleCbo = value;
            }
        }
    }

    public class PaysList : System.Collections.Generic.List<Pays>
    {

        public PaysList()
        {

        }

        public PaysList(System.Collections.Generic.IEnumerable<Pays> collection) : base(collection)
        {

        }

        public Pays GetById(short id)
        {
            return this.Find(it => it.IdPays == id);
        }
        /// <summary>
        /// Matches regardless of case by upper-casing both sides, so "france" finds "France". A
        /// null _nom, or a null LibelleFR on any entry reached before a match, throws
        /// NullReferenceException. Find stops at the first match, so later entries are not checked.
        /// </summary>
        public Pays GetByLibelle(string _nom)
        {
            return this.Find(it => it.LibelleFR.ToUpper() == _nom.ToUpper());
        }
    }
}
