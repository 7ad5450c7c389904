/*
 * Ties one specific-pricing id to a pricing through IdTarification and bundles the two option
 * sets, TarificationImmo and TarificationMatTP. Both option objects are created with the instance,
 * so each starts non-null with default values. Callers fill in whichever set applies, or replace
 * it through its setter, which also accepts null.
 */
namespace galrarix.soltetia.CoreStd
{
    public class TarificationSpecifique
    {
        #region Proprietes

        public int IdTarificationSpecifique
        {
            get { return m_IdTarificationSpecifique; }
            set { m_IdTarificationSpecifique = value; }
        }

        public int IdTarification
        {
            get { return this.m_IdTarification; }
            set
            {
                this.m_IdTarification = value;
            }
        }

        public TarificationSpecifImmo TarificationImmo
        {
            get { return m_TarificationImmo; }
            set { m_TarificationImmo = value; }
        }

        public TarificationSpecifMaterielTP TarificationMatTP
        {
            get { return m_TarificationMatTP; }
            set { m_TarificationMatTP = value; }
        }

        #endregion
        #region Constructeurs

        // *** Constructeur par défaut ***
        public TarificationSpecifique()
        {
            // Pas de code spécifique dans le constructeur par défaut
        }
        #endregion

        #region Attributs

        private int m_IdTarificationSpecifique;
        private int m_IdTarification;
        /// <summary>
        /// Created along with the object, so both getters return an object rather than null until a
        /// caller replaces it.
        /// </summary>
        private TarificationSpecifImmo m_TarificationImmo = new TarificationSpecifImmo();
        private TarificationSpecifMaterielTP m_TarificationMatTP = new TarificationSpecifMaterielTP();
        #endregion

    }
}
