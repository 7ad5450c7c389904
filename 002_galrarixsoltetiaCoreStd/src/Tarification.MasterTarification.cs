/*
 * Groups Tarification2018 records under one master id, with one of them marked as the master
 * record. MasterTarificationList looks these groups up by that id. A new MasterTarification has id
 * 0, an empty linked list and no master record, so Tarification2018Maitre is null until a caller
 * assigns it.
 */
using System.Collections.Generic;
using System.Collections;

namespace galrarix.soltetia.CoreStd
{
    public class MasterTarification
    {
        #region "Propriétés"

        public int IdMasterTarification
        {
            get { return m_IdMasterTarification; }
            set { m_IdMasterTarification = value; }
        }

        public Tarification2018List ListeTarification2018Liee
        {
            get { return m_ListeTarification2018Liee; }
            set { m_ListeTarification2018Liee = value; }
        }

        public Tarification2018 Tarification2018Maitre
        {
            get
            {
                return m_Tarification2018Maitre;
            }
            set
            {
                m_Tarification2018Maitre = value;
            }
        }

        #endregion
        #region "Variable"

        /// <summary>
        /// Created along with the object, so ListeTarification2018Liee starts empty rather than
        /// null until a caller replaces it.
        /// </summary>
        Tarification2018List m_ListeTarification2018Liee = new Tarification2018List();

        #endregion
        #region "Constructeurs"

        public MasterTarification()
	    {
            this.m_IdMasterTarification = 0;
	    }

        #endregion

        #region "Privé"
        private int m_IdMasterTarification;
        private Tarification2018 m_Tarification2018Maitre;
        #endregion
    }

    public class MasterTarificationList : List<MasterTarification>
    {

        public MasterTarificationList(): base()
        {
            
        }

        public MasterTarificationList(IEnumerable<MasterTarification> collection): base(collection) 
        {

        }

        /// <summary>
        /// Scans the list in order, comparing IdMasterTarification and not any Tarification2018 id.
        /// It returns the first match, or null when nothing matches or the list is empty.
        /// </summary>
        public MasterTarification GetTarification2018ById(int _id)
        {
            foreach (MasterTarification it in this)
            {
                if (it.IdMasterTarification == _id)
                    return it;
            }

            return null;
        }
    }

}
