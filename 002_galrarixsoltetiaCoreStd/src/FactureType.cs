/*
 * Pairs an Int16 invoice-type id with its display label; FactureTypeEnumTools builds these objects
 * from FactureTypeEnum values.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{

    public class FactureType
    {
        #region champs

        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private Int16 m_Id;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private String m_Libelle;
        #endregion
        #region accesseurs

        public Int16 Id { get { return m_Id; } set { m_Id = value; } }
        public String Libelle { get { return m_Libelle; } set { m_Libelle = value; } }
        #endregion
        #region constructeurs

        public FactureType() { }
        #endregion
    }
}
