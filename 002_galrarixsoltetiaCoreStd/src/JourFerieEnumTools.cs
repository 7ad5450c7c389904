/*
 * Gives a French label for each JourFerieEnum holiday, converts a nullable short into a
 * JourFerieEnum value, and builds a cached JourFerieList of fourteen holidays. GetJourFeries
 * creates each entry with CreateJourFerie, which copies the enum number into both Id and
 * NumJourFerieDansAnnee and takes the label from GetLibelle. The list is kept in a static field,
 * so every call after the first returns the same instance.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public sealed class JourFerieEnumTools
    {
        #region "membres"

        /// <summary>
        /// Null until GetJourFeries first runs.
        /// </summary>
        private static JourFerieList m_JourFeries;
        #endregion

        #region "constructeurs"

        public JourFerieEnumTools()
        { 
        }
        #endregion

        #region "tools récrits"

        /// <summary>
        /// Returns a label for each of the fourteen named members, and a fallback text for any
        /// other value, including a number cast to the enum that no member holds.
        /// </summary>
        public static string GetLibelle(JourFerieEnum value)
        {
            switch (value)
            {
                case JourFerieEnum.NouvelAn:
                    return "Jour de l'An";
                case JourFerieEnum.VendrediSaint :
                    return "Vendredi Saint";
                case JourFerieEnum.Paques :
                    return "Pâques";
                case JourFerieEnum.LundiDePaques :
                    return "Lundi de Pâques";
                case JourFerieEnum.FeteTravail :
                    return "Fête du travail";
                case JourFerieEnum.Armistice3945 :
                    return "Armistice 39/45";
                case JourFerieEnum.Ascension :
                    return "Jeudi de l'Ascension";
                case JourFerieEnum.Pentecote :
                    return "Lundi de la Pentecôte";
                case JourFerieEnum.FeteNational:
                    return "Fête Nationale";
                case JourFerieEnum.Assomption:
                    return "Assomption";
                case JourFerieEnum.Toussaint:
                    return "Toussaint";
                case JourFerieEnum.Armistice1418:
                    return "Armistice 14/18";
                case JourFerieEnum.Noel:
                    return "Noël";
                case JourFerieEnum.Noel26:
                    return "Lendemain Noël";
            }
            return "Indeterminé";
        } 

        /// <summary>
        /// A null or undefined value gives the enum value 0, whichever member, if any, holds that
        /// number.
        /// </summary>
        public static JourFerieEnum GetValue(short? value)
        {
            // trouver le bon registre
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof (JourFerieEnum), value.Value))
                {
                    return (JourFerieEnum)Enum.ToObject(typeof(JourFerieEnum), value.Value);
                }
            }
            return (JourFerieEnum)Enum.ToObject(typeof(JourFerieEnum), 0);
        }

        #endregion

        #region "Méthodes statiques"

        /// <summary>
        /// Cretion d'un Registre
        /// </summary>
        private static JourFerie CreateJourFerie(JourFerieEnum IdJourFerie)
        {
            JourFerie registre = new JourFerie();

            // The enum is cast to short and then widened to the int Id, so both Id and
            // NumJourFerieDansAnnee end up holding the enum number.
            registre.Id = (short)IdJourFerie;
            registre.Libelle = JourFerieEnumTools.GetLibelle(IdJourFerie);
            // DateJourFerie is not assigned here, so each entry keeps the default DateTime until a
            // caller sets it; date searches in JourFerieList match only against the dates that
            // have been filled in.
            registre.NumJourFerieDansAnnee = (short)IdJourFerie;

            return registre;
        }

        /// <summary>
        /// Built in the order listed, from NouvelAn to Noel26. Later calls return the cached list,
        /// so dates that callers set on its entries stay in place for everyone.
        /// </summary>
        public static JourFerieList GetJourFeries()
        {
            // creation d un liste de registre
            if (m_JourFeries == null)
            {
                m_JourFeries = new JourFerieList();
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.NouvelAn));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.VendrediSaint));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Paques));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.LundiDePaques));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.FeteTravail));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Armistice3945));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Ascension));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Pentecote));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.FeteNational));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Assomption));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Toussaint));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Armistice1418));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Noel));
                m_JourFeries.Add(CreateJourFerie(JourFerieEnum.Noel26));
            }
            return m_JourFeries;
        }
        #endregion

    }
}
