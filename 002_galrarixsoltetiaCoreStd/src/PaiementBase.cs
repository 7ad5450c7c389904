/*
 * Carries the data of one payment as plain mutable properties: integer ids for a registered user
 * and a client, key, token and payer strings, a label, short codes for status, method and
 * currency, a decimal total, item name and quantity, a number for NumFactEntete and four nullable
 * dates. Each property reads and writes only its own backing field, with no checks, so negatives,
 * zeros and null strings are stored as given. No member depends on another, so the properties can
 * be filled in any order. MontantTotal is not computed from ItemQty or anything else here.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class PaiementBase
    {
        /// <summary>
        /// Hiding the backing field from debugger windows leaves only the property visible; every
        /// field below repeats this attribute.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] 
        private int m_Id = default;
        public int Id { get => m_Id; set => m_Id = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] 
        private int m_IdUserRegister = default;
        public int IdUserRegister { get => m_IdUserRegister; set => m_IdUserRegister = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] 
        private int m_IdClient = default;
        public int IdClient { get => m_IdClient; set => m_IdClient = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_PaiementKey;
        public string PaiementKey { get => m_PaiementKey; set => m_PaiementKey = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_PaiementToken;
        public string PaiementToken { get => m_PaiementToken; set => m_PaiementToken = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_IdPayeurPaypal;
        public string IdPayeurPaypal { get => m_IdPayeurPaypal; set => m_IdPayeurPaypal = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Libelle;
        public string Libelle { get => m_Libelle; set => m_Libelle = value; }

        /// <summary>
        /// The meanings of the status and method codes are not defined here; both are 0 until set,
        /// so 0 cannot be told apart from an unset value.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] 
        private short m_PaiementStatut = default;
        public short PaiementStatut { get => m_PaiementStatut; set => m_PaiementStatut = value; }

        /// <summary>
        /// Decimal keeps base-10 amounts exact, for example 0.10 + 0.20 gives exactly 0.30, where a
        /// double would not; no sign or scale is enforced.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] 
        private decimal m_MontantTotal = default;
        public decimal MontantTotal { get => m_MontantTotal; set => m_MontantTotal = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_MethodePaiement = default;
        public short MethodePaiement { get => m_MethodePaiement; set => m_MethodePaiement = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_ItemName;
        public string ItemName { get => m_ItemName; set => m_ItemName = value; }

        /// <summary>
        /// An int quantity with no lower bound, so 0 or -1 is accepted as is.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_ItemQty = default;
        public int ItemQty { get => m_ItemQty; set => m_ItemQty = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_NumFactEntete = default;
        public int NumFactEntete { get => m_NumFactEntete; set => m_NumFactEntete = value; }

        /// <summary>
        /// Null means no date has been recorded; default(DateTime?) is the same as null.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateCreationPaiement = default(DateTime?) ; 
        public DateTime? DateCreationPaiement { get => m_DateCreationPaiement; set => m_DateCreationPaiement = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateReceptionPaiement = default(DateTime?);
        /// <summary>
        /// Both branches return the field's own value, null or not, so this getter behaves the same
        /// as the plain getters.
        /// </summary>
        public DateTime? DateReceptionPaiement { get { if (m_DateReceptionPaiement != null) { return m_DateReceptionPaiement; } else { return null; } } set => m_DateReceptionPaiement = value; }

        /// <summary>
        /// A short holds any three-digit number up to 999 within its 32767 maximum, but nothing
        /// checks that the value is a real code.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdDevisePaiement = default; // CurrencyCode ISO4217
        public short IdDevisePaiement { get => m_IdDevisePaiement; set => m_IdDevisePaiement = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateRelancePaiement = default(DateTime?);
        public DateTime? DateRelancePaiement { get => m_DateRelancePaiement; set => m_DateRelancePaiement = value; }

        /// <summary>
        /// Like the other dates, this stays null until assigned and is not checked against
        /// DateCreationPaiement.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateAnnulationPaiement = default(DateTime?);
        public DateTime? DateAnnulationPaiement { get => m_DateAnnulationPaiement; set => m_DateAnnulationPaiement = value; }
    }
}
