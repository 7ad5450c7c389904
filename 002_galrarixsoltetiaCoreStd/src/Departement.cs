/*
 * Describes one department record and provides a list that finds departments by id. Each property
 * stores its own field, except LibelleCbo, whose getter builds a display string from the name and
 * the code on every read. IdDepartement is short, as are the matching ids on Adresse and Ville,
 * and DepartementList.GetById takes a short to match.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Departement
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdDepartement;

        /// <summary>
        /// IdRegion is a short like Region.IdRegion, so RegionList.GetById(departement.IdRegion)
        /// finds the parent region when that region is in the list.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdRegion;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodeDepartement;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomDepartement;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Slug;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomSoundex;

        /// <summary>
        /// This field is read and written through the property NomUpperCase, whose name differs
        /// from the field's. Nothing here fills it from NomDepartement.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomDepartementUpperCase;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LibelleCbo;

        public short IdDepartement
        {

            get
            {
                return m_IdDepartement;
            }

            set
            {
                m_IdDepartement = value;
            }
        }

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

        public string CodeDepartement
        {

            get
            {
                return m_CodeDepartement;
            }

            set
            {
                m_CodeDepartement = value;
            }
        }

        public string NomDepartement
        {

            get
            {
                return m_NomDepartement;
            }

            set
            {
                m_NomDepartement = value;
            }
        }

        public string Slug
        {

            get
            {
                return m_Slug;
            }

            set
            {
                m_Slug = value;
            }
        }

        public string NomSoundex
        {

            get
            {
                return m_NomSoundex;
            }

            set
            {
                m_NomSoundex = value;
            }
        }
        public string NomUpperCase
        {

            get
            {
                return m_NomDepartementUpperCase;
            }

            set
            {
                m_NomDepartementUpperCase = value;
            }
        }

        /// <summary>
        /// The getter rebuilds the text on each read: NomDepartement upper-cased with the current
        /// culture, then " - ", then CodeDepartement, so "Abc" with code "12" gives "ABC - 12".
        /// NomDepartement must be non-null first, or ToUpper throws NullReferenceException. A null
        /// code only leaves the text ending after the dash.
        /// </summary>
        public string LibelleCbo
        {
            get
            {
                return m_NomDepartement.ToUpper() + " - " + this.CodeDepartement;
            }
            set
            {
                m_LibelleCbo = value;
            }
        }
    }


    public class DepartementList : System.Collections.Generic.List<Departement>
    {

        public DepartementList()
        {
        }

        public DepartementList(System.Collections.Generic.IEnumerable<Departement> collection) : base(collection)
        {

        }
        /// <summary>
        /// Does a linear scan and returns the first department whose IdDepartement equals id, or
        /// null. An int argument needs a cast to short.
        /// </summary>
        public Departement GetById(short id)
        {
            return this.Find(it => it.IdDepartement == id);
        }
    }
}
