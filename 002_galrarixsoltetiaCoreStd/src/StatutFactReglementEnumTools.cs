/*
 * Maps StatutFactReglementEnum values to French display labels, converts nullable shorts back to
 * the enum, and keeps a cached list with one StatutFactReglement object per status.
 * GetStatutFactures calls CreateStatutFacture, which calls GetLibelle, so each item's label always
 * matches GetLibelle for its status. All members are static and the constructor is private, so the
 * class is never instantiated.
 */
using System;

namespace galrarix.soltetia.CoreStd 
{
    #region enum critéres de choix des documents
    /// <summary>
    /// Description résumée de StatutFactReglementEnumTools.
    /// </summary>
    public sealed class StatutFactReglementEnumTools
    {
        #region constructeur/destructeur
        /// <summary>
        /// Constructeur de la classe
        /// </summary>
        private StatutFactReglementEnumTools()        
        {
        }	
        #endregion

        #region methodes statics

        /// <summary>
        /// retourne le libelle associé à l'enumération
        /// </summary>
        /// <param name="value">valeur de l'enumeration</param>
        /// <returns>string libellé associé à la valeur</returns>
        public static string GetLibelle(StatutFactReglementEnum value)
        {
            // Unlike the other label helpers, a value with no case here returns "Indéfini" instead
            // of an empty string, so callers always get visible text.
            switch (value)
            {
                case StatutFactReglementEnum.Attente_Reglement:
                    return "Attente Reglement";
                case StatutFactReglementEnum.Reglement_Partiel:
                    return "Règlement Partiel";
                case StatutFactReglementEnum.Regler:
                    return "Reglée";
                case StatutFactReglementEnum.Pointer:
                    return "Pointée";
                default:
                    return "Indéfini";

            }
        }

        public static StatutFactReglementEnum GetValue(Nullable<short> value)
        {
            // A null input, or a number that is not a declared member, falls through to the enum
            // value whose underlying number is 0. For example, GetValue(null) and GetValue of an
            // undeclared number return the same result.
            if (value != null)
            {
                if (Enum.IsDefined(typeof(StatutFactReglementEnum), value.Value))
                {
                    return (StatutFactReglementEnum)Enum.ToObject(typeof(StatutFactReglementEnum), value.Value);
                }
            }
            //par défaut
            return (StatutFactReglementEnum)Enum.ToObject(typeof(StatutFactReglementEnum), 0);
        }


        #region Méthodes pour remplir lst_StatutFacture
        /// <summary>
        /// créé une une instance Billing depuis un enum
        /// </summary>
        /// <param name="IdStatut"></param>
        /// <returns></returns>
        private static StatutFactReglement CreateStatutFacture(StatutFactReglementEnum IdStatut)
        {
            StatutFactReglement fact = new StatutFactReglement();

            fact.IdStatut = (short)IdStatut;
            fact.Libelle = GetLibelle(IdStatut);



            return fact;

        }

        /// <summary>
        /// Built on the first GetStatutFactures call and shared after that. Every caller gets this
        /// same instance, so changes made to it are seen by all later calls.
        /// </summary>
        private static StatutFactReglementList m_StatutFactures = null;
        /// <summary>
        /// retourne la liste des Billing associé à l'enumération
        /// </summary>
        /// <returns></returns>
        public static StatutFactReglementList GetStatutFactures()
        {
            if (m_StatutFactures == null)
            {
                m_StatutFactures = new StatutFactReglementList();
                // The order of the Add calls fixes the order of the list: Attente_Reglement,
                // Reglement_Partiel, Regler, Pointer, four items in all.
                m_StatutFactures.Add(CreateStatutFacture(StatutFactReglementEnum.Attente_Reglement));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactReglementEnum.Reglement_Partiel));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactReglementEnum.Regler));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactReglementEnum.Pointer));
            }
            return m_StatutFactures;
        }
        #endregion
        #endregion

    }
}
#endregion
