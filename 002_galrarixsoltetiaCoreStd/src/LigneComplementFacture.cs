/*
 * Maps a stored short code to the invoice complementary line type and maps that type to a French
 * display label. It also defines the complementary invoice line record and its list type. A line
 * keeps TypeLigne as a raw short. Passing that short to GetValue gives the enum member, and
 * GetLibelle turns the member into the text shown to users. Unknown and any member without its own
 * case are both shown as "Inconnue".
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public sealed class EnumTypeLigneComplFactureTools
    {
        /// <summary>
        /// The private constructor prevents instances, so only the static members can be used.
        /// </summary>
        private EnumTypeLigneComplFactureTools()
        {
        }
        /// <summary>
        /// Null input and any code not defined in the enum both return Unknown, so callers never
        /// receive an undefined enum value from a bad stored code.
        /// </summary>
        public static EnumTypeLigneComplFacture GetValue(short? value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(EnumTypeLigneComplFacture), value.Value))
                {
                    return (EnumTypeLigneComplFacture)Enum.ToObject(typeof(EnumTypeLigneComplFacture), value.Value);
                }
            }
            return EnumTypeLigneComplFacture.Unknown;
        }
        public static string GetLibelle(EnumTypeLigneComplFacture value)
        {

            // The default branch returns the same label as Unknown, so an enum member without a
            // case here is displayed as "Inconnue".
            switch (value)
            {
                case EnumTypeLigneComplFacture.Unknown:
                    return "Inconnue";
                case EnumTypeLigneComplFacture.LigneManuelle:
                    return "Saisie manuelle";
                case EnumTypeLigneComplFacture.ReductionClientLoc:
                    return "Réduction client (location)";
                case EnumTypeLigneComplFacture.ReductionClientLivr:
                    return "Réduction client (livraison)";
                case EnumTypeLigneComplFacture.TvaLoc:
                    return "Tva (location)";
                case EnumTypeLigneComplFacture.TvaLivr:
                    return "Tva (livraison)";
                case EnumTypeLigneComplFacture.Assurance:
                    return "Assurance";
                default:
                    return "Inconnue";
            }

        }
    }
    public class LigneComplementFacture
    {
        #region members
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NumLigne = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NumEvtLier;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Qty;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_MontantUnitaireHT;
        /// <summary>
        /// TotalHT is stored as set; nothing in this class derives it from Qty and
        /// MontantUnitaireHT, so whoever fills the line must keep the three consistent.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalHT;
        /// <summary>
        /// EstReduction is a separate flag and is not derived from the sign of any amount.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstReduction = false;
        /// <summary>
        /// Raw line type code; EnumTypeLigneComplFactureTools.GetValue converts it to the enum.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeLigne;
        #endregion
        #region properties
        public int NumLigne { get { return m_NumLigne; } set { m_NumLigne = value; } }
        public int NumEvtLier { get { return m_NumEvtLier; } set { m_NumEvtLier = value; } }
        public string Libelle { get { return m_Libelle; } set { m_Libelle = value; } }
        public decimal Qty { get { return m_Qty; } set { m_Qty = value; } }
        public decimal MontantUnitaireHT { get { return m_MontantUnitaireHT; } set { m_MontantUnitaireHT = value; } }
        public decimal TotalHT { get { return m_TotalHT; } set { m_TotalHT = value; } }
        public bool EstReduction { get { return m_EstReduction; } set { m_EstReduction = value; } }
        public short TypeLigne { get { return m_TypeLigne; } set { m_TypeLigne = value; } }
        #endregion
    }
    public class LigneComplementFactureList : List<LigneComplementFacture>
    {
        public LigneComplementFactureList() { }
        public LigneComplementFactureList(IEnumerable<LigneComplementFacture> collection)
            : base(collection)
        {

        }
    }
}
