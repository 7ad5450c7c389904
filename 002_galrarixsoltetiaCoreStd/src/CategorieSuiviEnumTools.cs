/*
 * Maps CategorieSuiviEnum members to fixed labels, turns stored short codes back into enum
 * members, and builds CategorieSuivi objects from the two. GetCategorieSuivis builds its list once
 * and keeps it in a static field, so every later call returns that same list object. All members
 * are static and the constructor is private, so the class is never instantiated.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class CategorieSuiviEnumTools
    {
        /// <summary>
        /// Null until the first GetCategorieSuivis call, then the shared cached list.
        /// </summary>
        private static CategorieSuiviList m_CategorieSuivis;

        private CategorieSuiviEnumTools() { }

        /// <summary>
        /// A member with no case here, including a value cast from an undefined number, gets the
        /// label Indeterminée.
        /// </summary>
        public static string GetLibelle(CategorieSuiviEnum value)
        {
            switch (value)
            {
                case CategorieSuiviEnum.Amelioration: return "Demande Amélioration";
                case CategorieSuiviEnum.Annomalie: return "Signalement Bug / Anomalie";
                case CategorieSuiviEnum.Hotline: return "Demande aide - Hotline";
                case CategorieSuiviEnum.Information: return "Demande Information";
                case CategorieSuiviEnum.DemandeLicencePro: return "Demande Licence Professionnelle";
                case CategorieSuiviEnum.EnvoiIdentifiantVPS: return "Identifiants Internet LocaPlanning";
                case CategorieSuiviEnum.EnvoiDemandeConfirmationEmail: return "Confirmation email LocaPlanning";
            }

            return "Indeterminée";
        }

        /// <summary>
        /// Null, or a number that is not a defined member, falls back to the enum value 0; e.g.
        /// both null and an undefined code give (CategorieSuiviEnum)0, which Enum.ToObject returns
        /// even if no member is named 0.
        /// </summary>
        public static CategorieSuiviEnum GetValue(Nullable<short> value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(CategorieSuiviEnum), value.Value))
                    return (CategorieSuiviEnum)Enum.ToObject(typeof(CategorieSuiviEnum), value.Value);
            }
            return (CategorieSuiviEnum)Enum.ToObject(typeof(CategorieSuiviEnum), 0);
        }

        /// <summary>
        /// The Id is the enum's numeric value, cast to short and then widened to int by the Id
        /// property.
        /// </summary>
        private static CategorieSuivi CreateCategorieSuivi(CategorieSuiviEnum IdCategorieSuivi)
        {
            CategorieSuivi oCS = new CategorieSuivi()
            {
                Id = (short)IdCategorieSuivi,
                Libelle = GetLibelle(IdCategorieSuivi),
            };
            return oCS;
        }

        /// <summary>
        /// Only five categories go into the list, in this order; EnvoiIdentifiantVPS and
        /// EnvoiDemandeConfirmationEmail have labels but are left out. The cached list is returned
        /// as is, so a caller that adds or removes items changes it for all later callers.
        /// </summary>
        public static CategorieSuiviList GetCategorieSuivis()
        {
            if (null == m_CategorieSuivis)
            {
                m_CategorieSuivis = new CategorieSuiviList();
                m_CategorieSuivis.Add(CreateCategorieSuivi(CategorieSuiviEnum.DemandeLicencePro));
                m_CategorieSuivis.Add(CreateCategorieSuivi(CategorieSuiviEnum.Amelioration));
                m_CategorieSuivis.Add(CreateCategorieSuivi(CategorieSuiviEnum.Annomalie));
                m_CategorieSuivis.Add(CreateCategorieSuivi(CategorieSuiviEnum.Hotline));
                m_CategorieSuivis.Add(CreateCategorieSuivi(CategorieSuiviEnum.Information));
            }
            return m_CategorieSuivis;
        }
    }
}
