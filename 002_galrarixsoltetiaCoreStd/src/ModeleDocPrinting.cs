/*
 * Pairs an int id with a label for one printable document template. ModeleDocPrintingEnumTools
 * fills both values from the enum, and they stay freely settable afterwards.
 */
namespace galrarix.soltetia.CoreStd
{
    public class ModeleDocPrinting
    {
        private int m_id;

        private string m_Libelle;

        public int id
        {
            get
            {
                return this.m_id;
            }
            set
            {
                this.m_id = value;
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
    }
}
