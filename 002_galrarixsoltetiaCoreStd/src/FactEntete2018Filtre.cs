/*
 * Holds optional criteria for selecting invoice headers and reports which of them are set;
 * FactEntete2018List.GetByFiltre reads these checks when it filters. Single values count when they
 * are above zero, not null, or true, and the two lists count when they hold at least one code. The
 * single pair DateDebutPeriode and DateFinPeriode serves three period checks, and whether
 * DateEcheance or DateEdition is also set decides which of those checks are true. HasRestriction
 * ORs all sixteen checks.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactEntete2018Filtre
    {
        #region Private Variables
        private int m_IdEntete;
        private string m_NumFacture;
        private short m_Statut;
        private int m_IdClientFacturer;
        private int m_IdAgenceVendeur;
        private DateTime? m_DateCreation;
        private DateTime? m_DateEdition;
        private DateTime? m_DateEcheance;
        private DateTime? m_DateDebutPeriode;
        private DateTime? m_DateFinPeriode;
        private int m_IdMasterEvt;
        private short m_TypeFacture;
        private short m_NombreFactureMaxi;
        private bool m_UniquementFactureNonSoldee;
        /// <summary>
        /// Created once with the object and exposed without a setter, so the property never returns
        /// null; callers add codes to the returned list itself.
        /// </summary>
        private List<short> m_ListStatut = new List<short>();
        private List<short> m_ListTypeFacture = new List<short>();
        #endregion

        #region Constructors
        /// <summary>
        /// Delegates to ClearFiltre so that construction and a reset give the same starting state
        /// for the fields it covers.
        /// </summary>
        public FactEntete2018Filtre()
        {
            ClearFiltre();
        }
        #endregion

        #region Methods
        /// <summary>
        /// Resets the scalar criteria except IdMasterEvt. ListStatut and ListTypeFacture keep their
        /// codes after this call.
        /// </summary>
        public void ClearFiltre()
        {
            m_IdEntete = 0;
            m_NumFacture = null;
            m_IdClientFacturer = 0;
            m_IdAgenceVendeur = 0;
            m_Statut = 0;
            m_DateCreation = null;
            m_DateEdition = null;
            m_DateEcheance = null;
            m_DateDebutPeriode = null;
            m_DateFinPeriode = null;
            m_TypeFacture = 0;
            m_NombreFactureMaxi = 0;
            m_UniquementFactureNonSoldee = false;
        }
        #endregion

        #region Properties
        public int IdEntete { get { return m_IdEntete; } set { m_IdEntete = value; } }
        public string NumFacture { get { return m_NumFacture; } set { m_NumFacture = value; } }
        public short Statut { get { return m_Statut; } set { m_Statut = value; } }

        public List<short> ListStatut { get { return m_ListStatut; } }
        public int IdClientFacturer { get { return m_IdClientFacturer; } set { m_IdClientFacturer = value; } }
        public int IdAgenceVendeur { get { return m_IdAgenceVendeur; } set { m_IdAgenceVendeur = value; } }
        public DateTime? DateCreation { get { return m_DateCreation; } set { m_DateCreation = value; } }
        public DateTime? DateEdition { get { return m_DateEdition; } set { m_DateEdition = value; } }
        public DateTime? DateEcheance { get { return m_DateEcheance; } set { m_DateEcheance = value; } }
        public DateTime? DateDebutPeriode { get { return m_DateDebutPeriode; } set { m_DateDebutPeriode = value; } }
        public DateTime? DateFinPeriode { get { return m_DateFinPeriode; } set { m_DateFinPeriode = value; } }
        public int IdMasterEvt { get { return m_IdMasterEvt; } set { m_IdMasterEvt = value; } }
        public short TypeFacture { get { return m_TypeFacture; } set { m_TypeFacture = value; } }
        public List<short> ListTypeFacture { get { return m_ListTypeFacture; } }
        public short NombreFactureMaxi { get { return m_NombreFactureMaxi; } set { m_NombreFactureMaxi = value; } }
        public bool UniquementFactureNonSoldee { get { return m_UniquementFactureNonSoldee; } set { m_UniquementFactureNonSoldee = value; } }
        #endregion

        #region 'restriction'
        public bool HasRestriction()
        {
            // Short-circuits on the first check that is true.
            return HasRestrictionByIdEntete() || HasRestrictionByNumFacture() || HasRestrictionByIdMasterEvt() || HasRestrictionByIdClientFacturer() || HasRestrictionByIdAgenceVendeur() || HasRestrictionByStatut() || HasRestrictionByListStatut() || HasRestrictionByPeriodeCreation() || HasRestrictionByDateEcheance() || HasRestrictionByDateEdition() || HasRestrictionByPeriodeEcheance() || HasRestrictionByPeriodeEdition() || HasRestrictionByTypeFacture() || HasRestrictionByListTypeFacture() || HasRestrictionByNombreFactureMaxi() || HasRestrictionByUniquementNonSoldee();
        }
        public bool HasRestrictionByIdEntete()
        {
            return (m_IdEntete > 0);
        }
        public bool HasRestrictionByIdMasterEvt()
        {
            return (m_IdMasterEvt > 0);
        }
        public bool HasRestrictionByNumFacture()
        {
            return (m_NumFacture != null);
        }
        public bool HasRestrictionByIdClientFacturer()
        {
            return m_IdClientFacturer > 0;
        }
        public bool HasRestrictionByIdAgenceVendeur()
        {
            return m_IdAgenceVendeur > 0;
        }
        public bool HasRestrictionByStatut()
        {
            // Statut is a short; zero and negative codes both read as no status criterion.
            return m_Statut > 0;
        }
        public bool HasRestrictionByListStatut()
        {
            return m_ListStatut.Count > 0;
        }
        public bool HasRestrictionByDateEcheance()
        {
            return (m_DateEcheance != null);
        }
        public bool HasRestrictionByDateEdition()
        {
            return (m_DateEdition != null);
        }
        public bool HasRestrictionByPeriodeCreation()
        {
            // True whenever both period bounds are set, even when DateEcheance or DateEdition is
            // also set. So a period combined with a due date turns on both this check and
            // HasRestrictionByPeriodeEcheance.
            return (m_DateDebutPeriode != null) && (m_DateFinPeriode != null);
        }
        public bool HasRestrictionByPeriodeEcheance()
        {
            // Needs both bounds and DateEcheance. E.g. with the bounds set and DateEcheance null,
            // this gives false, and the bounds then count only as a creation period.
            return (m_DateDebutPeriode != null) && (m_DateFinPeriode != null) && (m_DateEcheance != null);
        }
        public bool HasRestrictionByPeriodeEdition()
        {
            return (m_DateDebutPeriode != null) && (m_DateFinPeriode != null) && (m_DateEdition != null);
        }
        public bool HasRestrictionByTypeFacture()
        {
            return m_TypeFacture > 0;
        }
        public bool HasRestrictionByListTypeFacture()
        {
            return m_ListTypeFacture.Count > 0;
        }
        public bool HasRestrictionByNombreFactureMaxi()
        {
            // A maximum count of zero or below means no limit is set.
            return m_NombreFactureMaxi > 0;
        }
        public bool HasRestrictionByUniquementNonSoldee()
        {
            // The flag itself is the criterion: false, the value after ClearFiltre, means unset.
            return m_UniquementFactureNonSoldee;
        }
        #endregion
    }
}
