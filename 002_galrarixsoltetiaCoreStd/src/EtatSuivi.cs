/*
 * Holds one state entry as a numeric Id and a Libelle label; EtatSuiviEnumTools fills both from an
 * EtatSuiviEnum member, and EtatSuiviList finds entries by Id.
 */
namespace galrarix.soltetia.CoreStd
{
    public class EtatSuivi
    {
        #region attributs membre
        private int m_Id;
        private string m_Libelle;
        #endregion

        #region accesseurs membres
        public int Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        #endregion
    }
}
