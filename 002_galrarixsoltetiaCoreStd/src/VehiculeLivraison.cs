/*
 * Holds one VehiculeLivraison record: an id, Libelle, the EnFonction flag, Immatriculation and
 * Remarque. Each is read and written through a property with no check or conversion, and
 * VehiculeLivraisonList finds records by id.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class VehiculeLivraison
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        /// <summary>
        /// EnFonction starts false with either constructor; callers must set it explicitly.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EnFonction;
        private string m_Immatriculation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;

        /// <summary>
        /// Leaves every field at its default, meaning id 0, null strings and EnFonction false. It
        /// serves code that creates the object first and then fills in its properties.
        /// </summary>
        public VehiculeLivraison()
        {

        }

        /// <summary>
        /// Constructeur, créer l'objet véhicule
        /// </summary>
        /// <param name="_id">id</param>
        /// <param name="_str">libelle du véhicule</param>
        public VehiculeLivraison(Int32 _id, String _str)
        {
            m_id = _id;
            m_Libelle = _str;
        }

        /// <summary>
        /// The property name is lower-case id; VehiculeLivraisonList.GetById compares against it.
        /// </summary>
        public Int32 id
        {
            get { return m_id; }
            set { m_id = value; }
        }

        /// <summary>
        /// Getter Setter
        /// </summary>
        public String Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        public bool EnFonction
        {
            get
            {
                return m_EnFonction;
            }
            set
            {
                m_EnFonction = value;
            }
        }

        public String Immatriculation
        {
            get
            {
                return m_Immatriculation;
            }
            set
            {
                m_Immatriculation = value;
            }
        }

        public String Remarque
        {
            get
            {
                return m_Remarque;
            }
            set
            {
                m_Remarque = value;
            }
        }
    }
}
