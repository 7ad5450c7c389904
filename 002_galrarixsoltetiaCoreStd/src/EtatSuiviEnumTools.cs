/*
 * Maps EtatSuiviEnum members to labels, turns stored short codes back into members, and builds
 * EtatSuivi objects from them. GetEtatSuivis creates a list of the five labelled states once and
 * caches it in a static field, so all callers share one list. The class is sealed with a private
 * constructor and exposes only static members.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public sealed class EtatSuiviEnumTools
    {
        /// <summary>
        /// Stays null until GetEtatSuivis first runs, then holds the shared list.
        /// </summary>
        private static EtatSuiviList m_EtatSuivis;

        private EtatSuiviEnumTools() { }

        /// <summary>
        /// Members with no case here fall through to Indeterminée.
        /// </summary>
        public static string GetLibelle(EtatSuiviEnum value)
        {
            switch (value)
            {
                case EtatSuiviEnum.EnAttente: return "En attente";
                case EtatSuiviEnum.EnCours: return "En cours";
                case EtatSuiviEnum.NeSeraPasTraite: return "Ne sera pas traité";
                case EtatSuiviEnum.Termine: return "Terminé";
                case EtatSuiviEnum.ValidePourEvoFutur: return "Valider pour évolution future";
            }

            return "Indeterminée";
        }

        /// <summary>
        /// Null or an undefined code yields the enum value 0, whether or not a member is named 0.
        /// </summary>
        public static EtatSuiviEnum GetValue(Nullable<short> value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(EtatSuiviEnum), value.Value))
                    return (EtatSuiviEnum)Enum.ToObject(typeof(EtatSuiviEnum), value.Value);
            }
            return (EtatSuiviEnum)Enum.ToObject(typeof(EtatSuiviEnum), 0);
        }

        private static EtatSuivi CreateEtatSuivi(EtatSuiviEnum IdEtatSuivi)
        {
            EtatSuivi oES = new EtatSuivi()
                                {Id = (short) IdEtatSuivi, Libelle = GetLibelle(IdEtatSuivi),};
            return oES;
        }

        /// <summary>
        /// The same cached instance is returned each time, so edits one caller makes to it are seen
        /// by every later caller.
        /// </summary>
        public static EtatSuiviList GetEtatSuivis()
        {
            if (null == m_EtatSuivis)
            {
                m_EtatSuivis = new EtatSuiviList();
                m_EtatSuivis.Add(CreateEtatSuivi(EtatSuiviEnum.EnAttente));
                m_EtatSuivis.Add(CreateEtatSuivi(EtatSuiviEnum.EnCours));
                m_EtatSuivis.Add(CreateEtatSuivi(EtatSuiviEnum.NeSeraPasTraite));
                m_EtatSuivis.Add(CreateEtatSuivi(EtatSuiviEnum.Termine));
                m_EtatSuivis.Add(CreateEtatSuivi(EtatSuiviEnum.ValidePourEvoFutur));
            }
            return m_EtatSuivis;
        }
    }
}
