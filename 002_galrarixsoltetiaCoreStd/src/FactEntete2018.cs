/*
 * Holds one invoice header: identifiers, status codes, dates, the formatted party details and the
 * amounts. Besides plain properties, it builds display labels that join the invoice number with
 * its creation date, its amount or both. It also keeps two flags for a multi-select list.
 * CloneThisFactente returns a shallow copy typed as object, so callers must cast it back.
 */
using System;
using System.Linq.Expressions;

namespace galrarix.soltetia.CoreStd
{
    public class FactEntete2018
    {
        #region Attributes
        private int m_Id;
        private string m_NumFacture;
        private int m_IdMasterEvt;
        private short m_TypeFacture;
        private short m_Statut;
        private short m_StatutReglement;
        private int m_IdClientFacturer;
        private int m_IdAgenceVendeur;
        private DateTime m_DateCreation;
        /// <summary>
        /// Only the edition date is nullable here; the creation and due dates always hold a
        /// DateTime.
        /// </summary>
        private DateTime? m_DateEdition;
        private DateTime m_DateEcheance;
        private string m_CoordonneeClientSurFacture;
        private string m_CoordonneeAgenceSurFacture;
        private decimal m_NetAPayer;
        private decimal m_ReducSurTTC;
        private decimal m_MontantFacture;
        private decimal m_RestantARegler;
        private string m_LibelleForCboWithDate;

        #region CLONE THIS OBJECT
        public object CloneThisFactente()
        {
            // MemberwiseClone copies every field value. The copy shares the same string instances,
            // and no field holds a mutable object, so changes to the copy do not show in the
            // original.
            return MemberwiseClone();
        }
        #endregion

        #endregion

        #region Properties
        public int Id { get { return m_Id; } set { m_Id = value; } }
        public string NumFacture { get { return m_NumFacture; } set { m_NumFacture = value; } }
        public int IdMasterEvt { get { return m_IdMasterEvt; } set { m_IdMasterEvt = value; } }
        public short TypeFacture { get { return m_TypeFacture; } set { m_TypeFacture = value; } }
        public short Statut { get { return m_Statut; } set { m_Statut = value; } }
        public short StatutReglement { get { return m_StatutReglement; } set { m_StatutReglement = value; } }
        public int IdClientFacturer { get { return m_IdClientFacturer; } set { m_IdClientFacturer = value; } }
        public int IdAgenceVendeur { get { return m_IdAgenceVendeur; } set { m_IdAgenceVendeur = value; } }
        public DateTime DateCreation { get { return m_DateCreation; } set { m_DateCreation = value; } }
        public DateTime? DateEdition { get { return m_DateEdition; } set { m_DateEdition = value; } }
        public DateTime DateEcheance { get { return m_DateEcheance; } set { m_DateEcheance = value; } }
        public string CoordonneeClientSurFacture { get { return m_CoordonneeClientSurFacture; } set { m_CoordonneeClientSurFacture = value; } }
        public string CoordonneeAgenceSurFacture { get { return m_CoordonneeAgenceSurFacture; } set { m_CoordonneeAgenceSurFacture = value; } }
        public decimal NetAPayer { get { return m_NetAPayer; } set { m_NetAPayer = value; } }
        public decimal ReducSurTTC { get { return m_ReducSurTTC; } set { m_ReducSurTTC = value; } }
        public decimal MontantFacture { get { return m_MontantFacture; } set { m_MontantFacture = value; } }
        public decimal RestantARegler { get { return m_RestantARegler; } set { m_RestantARegler = value; } }

        public string LibelleForCboWithDate
        {
            get
            {
                if (DateCreation != null)
                {
                    // ToShortDateString follows the current culture, so the date format in the
                    // label changes with the machine settings; e.g. number F12 gives "F12 - "
                    // followed by that short date.
                    return m_NumFacture + " - " + m_DateCreation.ToShortDateString();
                }
                else
                {
                    return m_NumFacture;
                }
            }
        }

        public string LibelleForCboWithMontant
        {
            // The "0.00" format always shows two decimals and uses the current culture's
            // separator; e.g. number F12 with amount 1234.5 gives "F12 - 1234.50" under a culture
            // that uses a point.
            get { return m_NumFacture + " - " + m_MontantFacture.ToString("0.00"); }
        }

        public string LibelleForCboWithDateAndMontant
        {
            get
            {
                if (DateCreation != null)
                {
                    // The order is number, then amount, then short date, each joined by " - ".
                    return m_NumFacture + " - " + m_MontantFacture.ToString("0.00") + " - " + m_DateCreation.ToShortDateString();
                }
                else
                {
                    return m_NumFacture + " - " + m_MontantFacture.ToString("0.00");
                }
            }
        }

        /// <summary>
        /// Starts false, so a header is not selected until this flag is set.
        /// </summary>
        private bool m_IsSelectedInCboMulti = false;

        /// <summary>
        /// Starts true, so changing the selected state is allowed unless a caller turns this flag
        /// off.
        /// </summary>
        private bool m_IsModifCheckedStateAutoriseeInCboMulti = true;
        public bool IsSelectedInCboMulti { get{ return m_IsSelectedInCboMulti; } set { m_IsSelectedInCboMulti = value; } }
        public bool IsModifCheckedStateAutoriseeInCboMulti { get { return m_IsModifCheckedStateAutoriseeInCboMulti; } set { m_IsModifCheckedStateAutoriseeInCboMulti = value; } }

        #endregion
    }
}
