/*
 * Stores an Id and three integer counters in ToolsCloud, and gathers such objects in
 * ToolsCloudList, a List<ToolsCloud> that adds lookup by Id. The list can be built empty or filled
 * from any sequence. GetById scans it linearly for the first match.
 */
namespace galrarix.soltetia.CoreStd {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    #region ToolsCloud
    public class ToolsCloud {

        #region Variables d'instances

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Id;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_CompteurBdd;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_CompteurImageStored;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_CompteurPetiteAnnonce;

        #endregion

        #region proprietes
        public int Id {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public int CompteurBdd {
            get { return m_CompteurBdd; }
            set { m_CompteurBdd = value; }
        }

        public int CompteurImageStored {
            get { return m_CompteurImageStored; }
            set { m_CompteurImageStored = value; }
        }

        public int CompteurPetiteAnnonce {
            get { return m_CompteurPetiteAnnonce; }
            set { m_CompteurPetiteAnnonce = value; }
        }
        #endregion
    }
    #endregion

    #region ToolsCloudListe

    public class ToolsCloudList : List<ToolsCloud> {

        public ToolsCloudList() {
        }

        /// <summary>
        /// Copies items one by one in enumeration order and keeps duplicates and null items. A null
        /// collection makes foreach throw.
        /// </summary>
        public ToolsCloudList(IEnumerable<ToolsCloud> collection) {
            foreach (ToolsCloud it in collection) {
                Add(it);
            }
        }

        #region methodes d'instance


        /// <summary>
        /// List.Find returns the first object whose Id equals the argument, so with duplicate ids
        /// the earliest wins. It returns null when none matches. A null item reached before a match
        /// throws when its Id is read.
        /// </summary>
        public ToolsCloud GetById(int _idLigneConfig) {
            return Find(delegate(ToolsCloud it) { return it.Id == _idLigneConfig; });
        }


        #endregion

    }
    #endregion
}
