/*
 * Ties a short template id and a label to an OptionsPrinting configuration, all held as plain
 * settable values. ModeleOptionsPrintingList.GetById looks entries up by IdModele.
 */
namespace galrarix.soltetia.CoreStd
{
    public class ModeleOptionsPrinting
    {
        /// <summary>
        /// IdModele is a short, whereas ModeleDocPrinting.id is an int, so comparing the two
        /// involves a conversion. It defaults to 0 when never set.
        /// </summary>
        private short m_IdModele;

        private string m_Libelle;

        private OptionsPrinting m_OptionsPrintingConfig;

        /// <summary>
        /// Modèle de document pour les options customisées
        /// </summary>
        public short IdModele
        {
            get
            {
                return this.m_IdModele;
            }
            set
            {
                this.m_IdModele = value;
            }
        }

        public string Libelle
        {
            get
            {
                return this.m_Libelle;
            }
            set
            {
                this.m_Libelle = value;
            }
        }

        public OptionsPrinting OptionsPrintingConfig
        {
            get
            {
                return this.m_OptionsPrintingConfig;
            }
            set
            {
                this.m_OptionsPrintingConfig = value;
            }
        }
    }
}
