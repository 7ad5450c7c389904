using System;
using System.Diagnostics;


namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Filter for select reglement
    /// </summary>
    public class ReglementFiltre
    {
        #region constructrur
        /// <summary>
        /// Starts with no criteria: zero ids and null nullable values, so HasRestriction returns
        /// false until a caller sets something.
        /// </summary>
        public ReglementFiltre()
        {
            m_IdReglement = 0;
            m_IdModeReglement = 0;
            m_IdTypeReglement = 0;
            m_IdFactEntete = 0;
            m_DateReglement = null;
            m_DateDebutPeriode = null;
            m_DateFinPeriode = null;
            m_Montant = null;
            m_EstPointer = null;
            
        }
        #endregion

        #region fields

        #region IdReglement

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdReglement;
        #endregion

        #region IdModeReglement

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdModeReglement;
        #endregion

        #region IdTypeReglement

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdTypeReglement;
        #endregion

        #region IdFactEntete

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdFactEntete;
        #endregion

        #region DateReglement

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateReglement;
        #endregion

        #region DateDebutPeriode

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateDebutPeriode;
        #endregion

        #region DateFinPeriode

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateFinPeriode;
        #endregion

        #region Montant

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<decimal> m_Montant;
        #endregion

        #region EstPointer

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<bool> m_EstPointer;
        #endregion
        #endregion


        #region Methods

        /// <summary>
        /// Indique que le résultat de la demande doit etre limité par le filtre
        /// </summary>
        /// <returns></returns>
        public bool HasRestriction()
        {
            // Uses the non-short-circuit | operator, so every check runs; the result is the same
            // as with ||. IdModeReglement is not part of this test. A filter that only sets the
            // payment method therefore reports no restriction.
            return (HasRestrictionByIdReglement()
                    | HasRestrictionByIdFactEntete()
                    | HasRestrictionByMontant()
                    | this.HasRestrictionByDateReglement()
                    | this.HasRestrictionByPeriodeReglement()
                    | this.HasRestrictionByTypeReglement()
                    | this.HasRestrictionByEstPointer());

        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Num Reglement
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdReglement()
        {
            // Zero and negative ids mean "no filter on this criterion", not "match id 0".
            return (m_IdReglement > 0);
        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Type de Reglement
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByTypeReglement()
        {
            // Only strictly positive types count, so a type whose value is 0 can never be filtered
            // for.
            return (m_IdTypeReglement > 0);
        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Montant
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByMontant()
        {
            // Null means no filter. A zero amount is a real criterion and does count as a
            // restriction.
            return (m_Montant != null);
        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Date de Reglement
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByDateReglement()
        {
            return (m_DateReglement != null);
        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Identifiant d'entete de facture
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdFactEntete()
        {
            return (m_IdFactEntete > 0);
        }

        /// <summary>
        /// Indique si le résultat doit etre filtrer par Péride de Date de Reglement
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByPeriodeReglement()
        {
            // A period applies only when both bounds are set. A single bound alone is ignored, not
            // treated as an open-ended range.
            return (m_DateDebutPeriode != null && m_DateFinPeriode != null);
        }

        /// <summary>
        /// Null means no filter. False asks for payments not yet checked, and true asks for checked
        /// ones.
        /// </summary>
        public bool HasRestrictionByEstPointer()
        {
            return (m_EstPointer != null);
        }
        #endregion
        #region Properties
        #region IdReglement

        /// <summary>
        /// La property <c>IdReglement</c> met à jour ou rammène m_IdReglement
        /// </summary>
        /// <value>
        /// la valeur doit etre un int
        /// </value>
        public int IdReglement
        {
            get { return m_IdReglement; }
            set { m_IdReglement = value; }
        }
        #endregion

        #region IdModeReglement

        /// <summary>
        /// Not consulted by HasRestriction or by any HasRestrictionBy method.
        /// </summary>
        public short IdModeReglement
        {
            get { return m_IdModeReglement; }
            set { m_IdModeReglement = value; }
        }
        #endregion

        #region IdTypeReglement

        public short IdTypeReglement
        {
            get { return m_IdTypeReglement; }
            set { m_IdTypeReglement = value; }
        }
        #endregion

        #region IdFactEntete

        /// <summary>
        /// La property <c>IdFactEntete</c> met à jour ou rammène m_IdFactEntete
        /// </summary>
        /// <value>
        /// la valeur doit etre un int
        /// </value>
        public int IdFactEntete
        {
            get { return m_IdFactEntete; }
            set { m_IdFactEntete = value; }
        }
        #endregion

        #region DateReglement

        /// <summary>
        /// La property <c>DateReglement</c> met à jour ou rammène m_DateReglement
        /// </summary>
        /// <value>
        /// la valeur doit etre un DateTime
        /// </value>
        public Nullable<DateTime> DateReglement
        {
            get { return m_DateReglement; }
            set { m_DateReglement = value; }
        }
        #endregion

        #region DateDebutPeriode

        /// <summary>
        /// La property <c>DateDebutPeriode</c> met à jour ou rammène m_DateDebutPeriode
        /// </summary>
        /// <value>
        /// la valeur doit etre un DateTime
        /// </value>
        public Nullable<DateTime> DateDebutPeriode
        {
            get { return m_DateDebutPeriode; }
            set { m_DateDebutPeriode = value; }
        }
        #endregion

        #region DateFinPeriode

        /// <summary>
        /// La property <c>DateFinPeriode</c> met à jour ou rammène m_DateFinPeriode
        /// </summary>
        /// <value>
        /// la valeur doit etre un DateTime
        /// </value>
        public Nullable<DateTime> DateFinPeriode
        {
            get { return m_DateFinPeriode; }
            set { m_DateFinPeriode = value; }
        }
        #endregion

        #region Montant

        /// <summary>
        /// La property <c>Montant</c> met à jour ou rammène m_Montant
        /// </summary>
        /// <value>
        /// la valeur doit etre un decimal
        /// </value>
        public Nullable<decimal> Montant
        {
            get { return m_Montant; }
            set { m_Montant = value; }
        }
        #endregion

        #region EstPointer

        /// <summary>
        /// La property <c>EstPointer</c> met à jour ou rammène m_EstPointer
        /// </summary>
        public Nullable<bool> EstPointer
        {
            get { return m_EstPointer; }
            set { m_EstPointer = value; }
        }
        #endregion



        #endregion
    }
}
