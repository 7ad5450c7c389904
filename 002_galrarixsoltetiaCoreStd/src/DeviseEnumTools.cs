/*
 * Turns a currency number into a long French label, a short symbol or a short letter code,
 * converts a nullable short into a DeviseEnum value, and builds a cached list of Devise objects.
 * Every lookup takes a short and switches on the DeviseEnum members cast to short, so callers pass
 * the raw stored number. Each lookup falls back to the euro for any number it does not match.
 * GetDevises builds its entries through CreateDevise, which takes its label from GetLibelle, and
 * keeps the list in a static field.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public sealed class DeviseEnumTools
    {
        #region "membres"

        /// <summary>
        /// Null until GetDevises first runs; after that, every call returns this same list.
        /// </summary>
        private static DeviseList m_Devises;

        #endregion

        #region "constructeurs"

        /// <summary>
        /// Private constructor: only the static members are used.
        /// </summary>
        private DeviseEnumTools()
        {
        }
        #endregion

        #region "tools récrits"

        /// <summary>
        /// A number that matches none of the sixteen cases returns Euros, the same text as
        /// DeviseEnum.Euro, so the result alone cannot show that the number was unknown.
        /// </summary>
        public static string GetLibelle(short value)
        {
            switch (value)
            {
                case (short)DeviseEnum.Euro:
                    return "Euros";
                case (short)DeviseEnum.FRANC:
                    return "Franc";
                case (short)DeviseEnum.CHF:
                    return "Francs Suisse";
                case (short)DeviseEnum.XPS:
                    return "Francs XPF";
                case (short)DeviseEnum.CFP:
                    return "Francs CFP";
                case (short)DeviseEnum.CFA:
                    return "Franc CFA";
                case (short)DeviseEnum.TND:
                    return "Dinar Tunisien";
                case (short)DeviseEnum.TRY:
                    return "Livre Turque";
                case (short)DeviseEnum.SEK:
                    return "Couronne Suedoise";
                case (short)DeviseEnum.NOK:
                    return "Couronne Norvegienne";
                case (short)DeviseEnum.MAD:
                    return "Dirham marocain";
                case (short)DeviseEnum.MVR:
                    return "Rufiyaa";
                case (short)DeviseEnum.MUR:
                    return "Roupie mauricienne";
                case (short)DeviseEnum.HTG:
                    return "Gourde haïtienne";
                case (short)DeviseEnum.CAD:
                    return "Dollar canadien";
                case (short)DeviseEnum.USD:
                    return "Dollar américain";
                default:
                    return "Euros";
            }
        } 

        /// <summary>
        /// Differs from GetLibelleCourtLettre in only two cases: XPS gives XPF and CAD gives a
        /// dollar sign. Every other case, including USD, returns the same text in both methods, so
        /// a dollar sign here always means CAD.
        /// </summary>
        public static string GetLibelleCourtSymbole(short value)
        {
            switch (value)
            {
                case (short)DeviseEnum.Euro:
                    return "EUR";
                case (short)DeviseEnum.FRANC:
                    return "FR";
                case (short)DeviseEnum.CHF:
                    return "CHF";
                case (short)DeviseEnum.XPS:
                    return "XPF";
                case (short)DeviseEnum.CFP:
                    return "CFP";
                case (short)DeviseEnum.CFA:
                    return "CFA";
                case (short)DeviseEnum.TND:
                    return "TND";
                case (short)DeviseEnum.TRY:
                    return "TRY";
                case (short)DeviseEnum.SEK:
                    return "SEK";
                case (short)DeviseEnum.NOK:
                    return "NOK";
                case (short)DeviseEnum.MAD:
                    return "MAD";
                case (short)DeviseEnum.MVR:
                    return "MVR";
                case (short)DeviseEnum.MUR:
                    return "MUR";
                case (short)DeviseEnum.HTG:
                    return "HTG";
                case (short)DeviseEnum.CAD:
                    return "$";
                case (short)DeviseEnum.USD:
                    return "USD";
                default:
                    return "EUR";
            }
        }
        
        /// <summary>
        /// Letter code for each currency; unmatched numbers give EUR, as in the symbol variant.
        /// </summary>
        public static string GetLibelleCourtLettre(short value)
        {
            switch (value)
            {
                case (short)DeviseEnum.Euro:
                    return "EUR";
                case (short)DeviseEnum.FRANC:
                    return "FR";
                case (short)DeviseEnum.CHF:
                    return "CHF";
                case (short)DeviseEnum.XPS:
                    return "XPS";
                case (short)DeviseEnum.CFP:
                    return "CFP";
                case (short)DeviseEnum.CFA:
                    return "CFA";
                case (short)DeviseEnum.TND:
                    return "TND";
                case (short)DeviseEnum.TRY:
                    return "TRY";
                case (short)DeviseEnum.SEK:
                    return "SEK";
                case (short)DeviseEnum.NOK:
                    return "NOK";
                case (short)DeviseEnum.MAD:
                    return "MAD";
                case (short)DeviseEnum.MVR:
                    return "MVR";
                case (short)DeviseEnum.MUR:
                    return "MUR";
                case (short)DeviseEnum.HTG:
                    return "HTG";
                case (short)DeviseEnum.CAD:
                    return "CAD";
                case (short)DeviseEnum.USD:
                    return "USD";
                default:
                    return "EUR";
            }
        }

        /// <summary>
        /// Unlike the other enum helpers, an undefined or null value falls back to DeviseEnum.Euro
        /// by name rather than to the number 0. Example: null gives Euro, while a defined number n
        /// gives the member with that value.
        /// </summary>
        public static DeviseEnum GetValue(short? value)
        {
            // trouver le bon registre
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof (DeviseEnum), value.Value))
                {
                    return (DeviseEnum)Enum.ToObject(typeof(DeviseEnum), value.Value);
                }
            }
            return DeviseEnum.Euro;
        }

        #endregion

        #region "Méthodes statiques"

        /// <summary>
        /// Cretion d'un Registre
        /// </summary>
        private static Devise CreateDevise(short IdDevise)
        {
            Devise registre = new Devise();

            // The id is stored as given, even when no DeviseEnum member has it; in that case the
            // label falls back to Euros.
            registre.IdDevise = IdDevise;
            registre.Libelle = DeviseEnumTools.GetLibelle(IdDevise);

            return registre;
        }

        /// <summary>
        /// On the first call, fills the list with all sixteen currencies in the order listed below,
        /// from Euro to USD. Callers share this instance, so changes they make persist for later
        /// calls.
        /// </summary>
        public static DeviseList GetDevises()
        {
            // creation d un liste de registre
            if (m_Devises == null)
            {
                m_Devises = new DeviseList();
                m_Devises.Add(CreateDevise((short)DeviseEnum.Euro));
                m_Devises.Add(CreateDevise((short)DeviseEnum.FRANC));
                m_Devises.Add(CreateDevise((short)DeviseEnum.CHF));
                m_Devises.Add(CreateDevise((short)DeviseEnum.XPS));
                m_Devises.Add(CreateDevise((short)DeviseEnum.CFP));
                m_Devises.Add(CreateDevise((short)DeviseEnum.CFA));
                m_Devises.Add(CreateDevise((short)DeviseEnum.TND));
                m_Devises.Add(CreateDevise((short)DeviseEnum.TRY));
                m_Devises.Add(CreateDevise((short)DeviseEnum.SEK));
                m_Devises.Add(CreateDevise((short)DeviseEnum.NOK));
                m_Devises.Add(CreateDevise((short)DeviseEnum.MAD));
                m_Devises.Add(CreateDevise((short)DeviseEnum.MVR));
                m_Devises.Add(CreateDevise((short)DeviseEnum.MUR));
                m_Devises.Add(CreateDevise((short)DeviseEnum.HTG));
                m_Devises.Add(CreateDevise((short)DeviseEnum.CAD));
                m_Devises.Add(CreateDevise((short)DeviseEnum.USD));
            }
            return m_Devises;
        }
        #endregion

    }
}
