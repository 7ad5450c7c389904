/*
 * Holds the optional criteria for selecting accounting entries and reports which of them are set.
 * A criterion counts as set when its integer id is above zero, its string is not null or its date
 * has a value. The period counts only when both of its bounds are set. HasRestriction ORs all
 * twelve per-criterion checks, so callers can test once before looking at each one. CleaFiltre
 * returns every criterion to the unset state so one instance can be reused.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EcritureComptableFiltre
    {
        /// <summary>
        /// Starts with no criterion set. IdReglement is not assigned here and keeps the field
        /// default of zero, which its &gt; 0 test also reads as unset.
        /// </summary>
        public EcritureComptableFiltre()
        {
            m_Id = 0;
            m_NumEcriture = null;
            m_ReferencePiece = null;
            m_CodeComptable = null;
            m_CodeJournal = null;
            m_IdJournal = 0;
            m_IdCompte = 0;
            m_DateEcriture = null;
            m_DateDebutPeriode = null;
            m_DateFinPeriode = null;
            m_IdFactEntete = 0;
            m_IdClient = 0;
        }

        /// <summary>
        /// Resets all thirteen fields to zero or null, after which HasRestriction returns false.
        /// </summary>
        public void CleaFiltre()
        {
            m_Id = 0;
            m_NumEcriture = null;
            m_ReferencePiece = null;
            m_CodeComptable = null;
            m_CodeJournal = null;
            m_IdJournal = 0;
            m_IdCompte = 0;
            m_DateEcriture = null;
            m_DateDebutPeriode = null;
            m_DateFinPeriode = null;
            m_IdFactEntete = 0;
            m_IdClient = 0;
            m_IdReglement = 0;
        }

        #region "Attributes"
        private int m_Id;
        private string m_NumEcriture;
        private string m_ReferencePiece;
        private string m_CodeComptable;
        private string m_CodeJournal;
        private int m_IdCompte;
        private int m_IdJournal;
        /// <summary>
        /// Nullable so that null can mean no date criterion, since DateTime itself has no empty
        /// value.
        /// </summary>
        private DateTime? m_DateEcriture;
        /// <summary>
        /// The two period bounds act only together: with one of them null,
        /// HasRestrictionByPeriodeEcriture is false and the other bound plays no part in that
        /// check.
        /// </summary>
        private DateTime? m_DateDebutPeriode;
        private DateTime? m_DateFinPeriode;
        private int m_IdFactEntete;
        private int m_IdClient;
        private int m_IdReglement;

        #endregion
        #region "Properties"
        public int Id { get { return m_Id; } set { m_Id = value; } }
        public string NumEcriture { get { return m_NumEcriture; } set { m_NumEcriture = value; } }
        public string ReferencePiece { get { return m_ReferencePiece; } set { m_ReferencePiece = value; } }
        public string CodeComptable { get { return m_CodeComptable; } set { m_CodeComptable = value; } }
        public string CodeJournal { get { return m_CodeJournal; } set { m_CodeJournal = value; } }
        public int IdCompte { get { return m_IdCompte; } set { m_IdCompte = value; } }
        public int IdJournal { get { return m_IdJournal; } set { m_IdJournal = value; } }
        public DateTime? DateEcriture { get { return m_DateEcriture; } set { m_DateEcriture = value; } }
        public DateTime? DateDebutPeriode { get { return m_DateDebutPeriode; } set { m_DateDebutPeriode = value; } }
        public DateTime? DateFinPeriode { get { return m_DateFinPeriode; } set { m_DateFinPeriode = value; } }
        public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }
        public int IdClient { get { return m_IdClient; } set { m_IdClient = value; } }
        public int IdReglement { get { return m_IdReglement; } set { m_IdReglement = value; } }

        #endregion
        #region "Methods"
        #region "Restriction Avaible"

        public bool HasRestriction()
        {
            // Short-circuits: evaluation stops at the first check that returns true, so the result
            // is true as soon as any one criterion is set.
            return HasRestrictionById() || HasRestrictionByNumEcriture()
                   || HasRestrictionByReferencePiece()
                   || HasRestrictionByCodeComptable()
                   || HasRestrictionByCodeJournal()
                   || HasRestrictionByIdJournal()
                   || HasRestrictionByIdCompteComptable()
                   || HasRestrictionByDateEcriture()
                   || HasRestrictionByPeriodeEcriture()
                   || HasRestrictionByIdFactEntete()
                   || HasRestrictionByIdClient()
                   || HasRestrictionByIdReglement();
        }
        /// <summary>
        /// Ids use &gt; 0 as the set test, so zero and any negative value both mean no restriction.
        /// </summary>
        public bool HasRestrictionById() { return m_Id > 0; }
        /// <summary>
        /// Only null means unset, so an empty string still counts as a restriction. This check
        /// reads through the property, which returns the same field.
        /// </summary>
        public bool HasRestrictionByNumEcriture() { return NumEcriture != null; }
        public bool HasRestrictionByReferencePiece() { return m_ReferencePiece != null; }
        public bool HasRestrictionByCodeComptable() { return m_CodeComptable != null; }
        public bool HasRestrictionByCodeJournal() { return m_CodeJournal != null; }
        public bool HasRestrictionByIdJournal() { return m_IdJournal > 0; }
        public bool HasRestrictionByIdCompteComptable() { return m_IdCompte > 0; }
        public bool HasRestrictionByDateEcriture() { return m_DateEcriture != null; }
        /// <summary>
        /// Both bounds must have a value; e.g. DateDebutPeriode set with DateFinPeriode null gives
        /// false.
        /// </summary>
        public bool HasRestrictionByPeriodeEcriture() { return (m_DateDebutPeriode != null) && (m_DateFinPeriode != null); }
        public bool HasRestrictionByIdFactEntete() { return m_IdFactEntete > 0; }
        public bool HasRestrictionByIdClient() { return m_IdClient > 0; }
        public bool HasRestrictionByIdReglement() { return m_IdReglement > 0; }

        #endregion
        #endregion
    }
}
