/*
 * Holds one search-result type as a short Id and its Libelle; RechercheResultTypeEnumTools builds
 * these from RechercheResultTypeEnum values and RechercheResultTypeList finds them by Id.
 */
namespace galrarix.soltetia.CoreStd
{
    public class RechercheResultType
    {
        #region attributs membre 
        private short m_Id;
        private string m_Libelle;
        #endregion

        #region accesseurs membres
        public short Id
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
