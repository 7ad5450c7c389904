/*
 * Describes one software version record: major, current and minimum version strings, a download
 * URL, a hash string, and two lists of integer ids. VersionLogicielList holds such records and
 * finds one by Id. Versions are kept as text, with no parsing or comparison in this file, so any
 * check of VersionActuel against VersionMini is left to callers.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class VersionLogiciel
    {
        #region Champs Privés
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_Id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_VersionMajeur;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_VersionActuel;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_VersionMini;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_UrlDownload;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_HashCode;
        /// <summary>
        /// Both id lists start empty rather than null, so a new instance can be added to at once.
        /// The setters can still replace a list with null or with a list shared elsewhere, and the
        /// getter then returns whatever was set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<int> m_ListUserRegisterWithMajVerrouillee = new List<int>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<int> m_ListUserRegisterWithBloquageLogiciel = new List<int>();
        #endregion
        #region Getter Setter
        public int Id
        {
            get
            {
                return m_Id;
            }
            set
            {
                m_Id = value;
            }
        }
        /// <summary>
        /// Stored as a string; compared as plain text, "10" sorts before "9", so parse the values
        /// before ordering versions.
        /// </summary>
        public String VersionMajeur
        {
            get
            {
                return m_VersionMajeur;
            }
            set
            {
                m_VersionMajeur = value;
            }
        }
        public String VersionActuel
        {
            get
            {
                return m_VersionActuel;
            }
            set
            {
                m_VersionActuel = value;
            }
        }
        public String VersionMini
        {
            get
            {
                return m_VersionMini;
            }
            set
            {
                m_VersionMini = value;
            }
        }
        public String UrlDownload
        {
            get
            {
                return m_UrlDownload;
            }
            set
            {
                m_UrlDownload = value;
            }
        }
        /// <summary>
        /// A plain stored string with no link to object.GetHashCode; nothing in this class computes
        /// or checks it.
        /// </summary>
        public String HashCode
        {
            get
            {
                return m_HashCode;
            }
            set
            {
                m_HashCode = value;
            }
        }
        /// <summary>
        /// Returns the live list rather than a copy, so a caller's Add or Remove changes this
        /// object directly.
        /// </summary>
        public List<Int32> ListUserRegisterWithMajVerrouillee
        {
            get { return m_ListUserRegisterWithMajVerrouillee; }
            set { m_ListUserRegisterWithMajVerrouillee = value; }
        }
        public List<Int32> ListUserRegisterWithBloquageLogiciel
        {
            get { return m_ListUserRegisterWithBloquageLogiciel; }
            set { m_ListUserRegisterWithBloquageLogiciel = value; }
        }

        #endregion
    }

    public class VersionLogicielList : List<VersionLogiciel>
    {
        public VersionLogicielList() : base() { }
        public VersionLogicielList(IEnumerable<VersionLogiciel> collection) : base(collection) { }
        /// <summary>
        /// Returns the first entry with a matching Id, or null when none matches.
        /// </summary>
        public VersionLogiciel GetById(int id)
        {
            return this.Find(it => it.Id == id);
        }
    }

}
