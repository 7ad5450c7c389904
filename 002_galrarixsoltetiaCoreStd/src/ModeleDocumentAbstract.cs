/*
 * Carries a ParametrageGeneral context and a ParamPageContratLocList for document models. Both
 * start null and are set by callers without any checks, so code that reads them must handle null.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class ModeleDocumentAbstract
    {

        private ParametrageGeneral m_AppContext = null;

        private ParamPageContratLocList m_ListParamPageContrarLoc = null;

        public ParametrageGeneral AppContext
        {
            get
            {
                return m_AppContext;
            }
            set
            {
                this.m_AppContext = value;
            }
        }

        public ParamPageContratLocList ListParamPageContrarLoc
        {
            get { return m_ListParamPageContrarLoc; }
            set { m_ListParamPageContrarLoc = value; }
        }
    }
}
