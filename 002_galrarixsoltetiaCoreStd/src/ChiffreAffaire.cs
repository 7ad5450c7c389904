/*
 * Keeps a set of decimal totals for one period as plain mutable state: the period bounds, an
 * optional CompteComptable, period totals grouped under the FacturesNormale, FacturesAcompte,
 * AcompteDeduits, AcompteNonDeduits and FacturesAvoir names, running CumulAnnuel totals, and a
 * per-month value array shown with fixed labels. No member computes or checks anything. Every
 * property only reads or writes its backing field, so whoever fills the object must keep the
 * totals consistent with each other and with the period. Fields start at their defaults:
 * DateTime.MinValue for the dates, null for the account and the value array, and zero for every
 * decimal.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Nothing is computed on read. MontantChiffreAffaireHT and MontantChiffreAffaireTTC are stored
    /// values, so changing any detail total below leaves them as they were until the code that
    /// fills this object sets them again.
    /// </summary>
    public class ChiffreAffaire
    {
        #region fields
        /// <summary>
        /// No check keeps m_PeriodeDebut at or before m_PeriodeFin. Both stay DateTime.MinValue
        /// until set, so an unfilled object describes a zero-length period at the minimum date.
        /// </summary>
        private DateTime m_PeriodeDebut;
        private DateTime m_PeriodeFin;
        /// <summary>
        /// Null until assigned. This class never reads it; it only carries the value along with the
        /// totals.
        /// </summary>
        private CompteComptable m_RestrictionCompteComptable;

        /// <summary>
        /// Stored independently of the detail totals below. For example, setting
        /// TotalHT_FacturesNormale to 100 and TotalHT_FacturesAvoir to 20 leaves
        /// MontantChiffreAffaireHT at 0 until it is assigned explicitly.
        /// </summary>
        private decimal m_MontantChiffreAffaireTTC;
        private decimal m_MontantChiffreAffaireHT;
        private decimal m_TotalHT_FacturesNormale;
        private decimal m_TotalTTC_FacturesNormale;
        private decimal m_TotalHT_FacturesAcompte;

        /// <summary>
        /// The AcompteDeduits and AcompteNonDeduits totals are independent fields. Nothing checks
        /// that their sum matches TotalHT_FacturesAcompte or TotalTTC_FacturesAcompte.
        /// </summary>
        private decimal m_TotalTTC_AcompteDeduits;
        private decimal m_TotalHT_AcompteDeduits;
        private decimal m_TotalTTC_AcompteNonDeduits;
        private decimal m_TotalHT_AcompteNonDeduits;
        private decimal m_TotalTTC_FacturesAcompte;

        private decimal m_TotalHT_FacturesAvoir;
        private decimal m_TotalTTC_FacturesAvoir;
        private decimal m_TotalReglements;

        /// <summary>
        /// The CumulAnnuel fields are not derived from the period totals above. A period total and
        /// its annual counterpart can hold unrelated values, and both stay zero when never
        /// assigned.
        /// </summary>
        private decimal m_CumulAnnuelMontantFactureNormaleHT;
        private decimal m_CumulAnnuelMontantFactureNormaleTTC;
        private decimal m_CumulAnnuelMontantFactureAcompteHT;
        private decimal m_CumulAnnuelMontantFactureAcompteTTC;
        private decimal m_CumulAnnuelMontantFactureAvoirHT;
        private decimal m_CumulAnnuelMontantFactureAvoirTTC;
        
        private decimal m_CumulAnnuelMontantReglement;

        /// <summary>
        /// Null until assigned. Its length is not tied to the twelve entries of
        /// CA_Mensuel_LabelCol, so a caller pairing values with labels by index must supply an
        /// array of matching length.
        /// </summary>
        private decimal[] m_CA_Mensuel_ValueCol;
        #endregion
        #region properties
        public DateTime PeriodeDebut
        {
            get
            {
                return m_PeriodeDebut;
            }
            set
            {
                m_PeriodeDebut = value;
            }
        }
        public DateTime PeriodeFin
        {
            get
            {
                return m_PeriodeFin;
            }
            set
            {
                m_PeriodeFin = value;
            }
        }
        public CompteComptable RestrictionCompteComptable
        {
            get
            {
                return m_RestrictionCompteComptable;
            }
            set
            {
                m_RestrictionCompteComptable = value;
            }
        }
        public decimal MontantChiffreAffaireTTC
        {
            get
            {
                return m_MontantChiffreAffaireTTC;
            }
            set
            {
                m_MontantChiffreAffaireTTC = value;
            }
        }
        public decimal MontantChiffreAffaireHT
        {
            get
            {
                return m_MontantChiffreAffaireHT;
            }
            set
            {
                m_MontantChiffreAffaireHT = value;
            }
        }
        public decimal TotalHT_FacturesNormale
        {
            get
            {
                return m_TotalHT_FacturesNormale;
            }
            set
            {
                m_TotalHT_FacturesNormale = value;
            }
        }
        public decimal TotalTTC_FacturesNormale
        {
            get
            {
                return m_TotalTTC_FacturesNormale;
            }
            set
            {
                m_TotalTTC_FacturesNormale = value;
            }
        }
        public decimal TotalHT_FacturesAcompte
        {
            get
            {
                return m_TotalHT_FacturesAcompte;
            }
            set
            {
                m_TotalHT_FacturesAcompte = value;
            }
        }
        public decimal TotalTTC_AcompteDeduits
        {
            get
            {
                return m_TotalTTC_AcompteDeduits;
            }
            set
            {
                m_TotalTTC_AcompteDeduits = value;
            }
        }
        public decimal TotalHT_AcompteDeduits
        {
            get
            {
                return m_TotalHT_AcompteDeduits;
            }
            set
            {
                m_TotalHT_AcompteDeduits = value;
            }
        }
        public decimal TotalTTC_AcompteNonDeduits
        {
            get
            {
                return m_TotalTTC_AcompteNonDeduits;
            }
            set
            {
                m_TotalTTC_AcompteNonDeduits = value;
            }
        }
        public decimal TotalHT_AcompteNonDeduits
        {
            get
            {
                return m_TotalHT_AcompteNonDeduits;
            }
            set
            {
                m_TotalHT_AcompteNonDeduits = value;
            }
        }
        public decimal TotalTTC_FacturesAcompte
        {
            get
            {
                return m_TotalTTC_FacturesAcompte;
            }
            set
            {
                m_TotalTTC_FacturesAcompte = value;
            }
        }
        public decimal TotalHT_FacturesAvoir
        {
            get
            {
                return m_TotalHT_FacturesAvoir;
            }
            set
            {
                m_TotalHT_FacturesAvoir = value;
            }
        }
        public decimal TotalTTC_FacturesAvoir
        {
            get
            {
                return m_TotalTTC_FacturesAvoir;
            }
            set
            {
                m_TotalTTC_FacturesAvoir = value;
            }
        }
        public decimal TotalReglements
        {
            get
            {
                return m_TotalReglements;
            }
            set
            {
                m_TotalReglements = value;
            }
        }
        public decimal CumulAnnuelMontantFactureNormaleHT
        {
            get
            {
                return m_CumulAnnuelMontantFactureNormaleHT;
            }
            set
            {
                m_CumulAnnuelMontantFactureNormaleHT = value;
            }
        }
        public decimal CumulAnnuelMontantFactureNormaleTTC
        {
            get
            {
                return m_CumulAnnuelMontantFactureNormaleTTC;
            }
            set
            {
                m_CumulAnnuelMontantFactureNormaleTTC = value;
            }
        }
        public decimal CumulAnnuelMontantFactureAcompteHT
        {
            get
            {
                return m_CumulAnnuelMontantFactureAcompteHT;
            }
            set
            {
                m_CumulAnnuelMontantFactureAcompteHT = value;
            }
        }
        public decimal CumulAnnuelMontantFactureAcompteTTC
        {
            get
            {
                return m_CumulAnnuelMontantFactureAcompteTTC;
            }
            set
            {
                m_CumulAnnuelMontantFactureAcompteTTC = value;
            }
        }
        public decimal CumulAnnuelMontantFactureAvoirHT
        {
            get
            {
                return m_CumulAnnuelMontantFactureAvoirHT;
            }
            set
            {
                m_CumulAnnuelMontantFactureAvoirHT = value;
            }
        }
        public decimal CumulAnnuelMontantFactureAvoirTTC
        {
            get
            {
                return m_CumulAnnuelMontantFactureAvoirTTC;
            }
            set
            {
                m_CumulAnnuelMontantFactureAvoirTTC = value;
            }
        }
        public decimal CumulAnnuelMontantReglement
        {
            get
            {
                return m_CumulAnnuelMontantReglement;
            }
            set
            {
                m_CumulAnnuelMontantReglement = value;
            }
        }

        /// <summary>
        /// Stores and returns the array reference itself, so element changes made through any
        /// holder of that array are seen through this property.
        /// </summary>
        public decimal[] CA_Mensuel_ValueCol
        {
            get
            {
                return m_CA_Mensuel_ValueCol;
            }
            set
            {
                m_CA_Mensuel_ValueCol = value;
            }
        }
        /// <summary>
        /// Hidden from debugger variable windows. The getter builds a new twelve-entry array on
        /// every call, so a caller may modify the returned array without affecting later calls, at
        /// the cost of one allocation per read.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        public string[] CA_Mensuel_LabelCol
        {
            get
            {

                return new string[] { "Jan", "Fev", "Mar", "Avr", "Mai", "Jui", "Jui", "Aou", "Sep", "Oct", "Nov", "Dec" };
            }
        }
        #endregion
    }
}
