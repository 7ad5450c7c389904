/*
 * Describes an accounting family: its label, the ids of its operation type, account, VAT rate and
 * journal, the operation direction, and the related account, journal and VAT-rate objects. The id
 * fields and the nested objects are independent. No code here keeps IdCompteComptable, IdJournal
 * or IdTauxTva equal to the Id of Compte, Journal or Tva, so callers must keep the two in step.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class FamilleComptable
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_Id;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private String m_Libelle;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdTypeOperationComptable;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdCompteComptable;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_SensOperationComptable;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdTauxTva;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdJournal;

        /// <summary>
        /// Starts as an empty instance so that Compte is not null on a new object; the same holds
        /// for m_Journal and m_Tva.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private CompteComptable m_Compte = new CompteComptable();

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private JournalComptable m_Journal = new JournalComptable();

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private TauxTVA m_Tva = new TauxTVA();
        #endregion
        #region accesseurs

        public short Id { get { return m_Id; } set { m_Id = value; } }
        public String Libelle { get { return m_Libelle; } set { m_Libelle = value; } }
        public short IdTypeOperationComptable { get { return m_IdTypeOperationComptable; } set { m_IdTypeOperationComptable = value; } }
        public short IdCompteComptable { get { return m_IdCompteComptable; } set { m_IdCompteComptable = value; } }
        public short SensOperationComptable { get { return m_SensOperationComptable; } set { m_SensOperationComptable = value; } }
        public short IdTauxTva { get { return m_IdTauxTva; } set { m_IdTauxTva = value; } }
        public short IdJournal { get { return m_IdJournal; } set { m_IdJournal = value; } }

        public CompteComptable Compte { get { return m_Compte; } set { m_Compte = value; } }
        public JournalComptable Journal { get { return m_Journal; } set { m_Journal = value; } }
        public TauxTVA Tva { get { return m_Tva; } set { m_Tva = value; } }
        #endregion
        #region constructeurs

        public FamilleComptable() : base() { }
        #endregion 
    }

}
