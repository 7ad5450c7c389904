/*
 * Holds the header values of a FactEntete record as plain mutable properties with no validation:
 * each setter stores its value as given and each getter returns it. FactEnteteList looks items up
 * by NumFacture, so that field serves as the key there, but nothing checks that it is unique.
 */
namespace galrarix.soltetia.CoreStd
{
    public class FactEntete
    {
        #region fields
        private int m_NumFacture;
        private int m_IdClient;
        /// <summary>
        /// Mois is a short while Annee is an int, the same types FactEnteteFiltre uses for its
        /// matching criteria. No range check is applied to either.
        /// </summary>
        private short m_Mois;
        private int m_Annee;
        private int m_IdUserRegister;
        private int m_IdAdresseFact;
        #endregion
        #region properties
        public int NumFacture
        {
            get
            {
                return m_NumFacture;
            }
            set
            {
                m_NumFacture = value;
            }
        }
        public int IdClient
        {
            get
            {
                return m_IdClient;
            }
            set
            {
                m_IdClient = value;
            }
        }
        public short Mois
        {
            get
            {
                return m_Mois;
            }
            set
            {
                m_Mois = value;
            }
        }
        public int Annee
        {
            get
            {
                return m_Annee;
            }
            set
            {
                m_Annee = value;
            }
        }
        public int IdUserRegister
        {
            get
            {
                return m_IdUserRegister;
            }
            set
            {
                m_IdUserRegister = value;
            }
        }
        public int IdAdresseFact
        {
            get
            {
                return m_IdAdresseFact;
            }
            set
            {
                m_IdAdresseFact = value;
            }
        }
        #endregion
    }
}
