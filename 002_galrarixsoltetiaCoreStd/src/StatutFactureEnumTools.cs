/*
 * Turns StatutFactureEnum members, or their short numbers, into French display labels, converts
 * nullable shorts back to the enum, and keeps a lazily built static list of StatutFacture objects.
 * GetStatutFactures creates each item through CreateStatutFacture, which takes its label from the
 * enum overload of GetLibelle. The enum and short overloads of GetLibelle hold the same case
 * table, so any label change must be made in both to keep them in step. All members are static and
 * the constructor is private.
 */
using System;

namespace galrarix.soltetia.CoreStd 
{
    #region enum critéres de choix des documents
    /// <summary>
    /// Description résumée de StatutFactureEnumTools.
    /// </summary>
    public sealed class StatutFactureEnumTools
    {
        #region constructeur/destructeur
        /// <summary>
        /// Constructeur de la classe
        /// </summary>
        private StatutFactureEnumTools()        
        {
        }	
        #endregion

        #region methodes statics

        /// <summary>
        /// retourne le libelle associé à l'enumération
        /// </summary>
        /// <param name="value">valeur de l'enumeration</param>
        /// <returns>string libellé associé à la valeur</returns>
        public static string GetLibelle(StatutFactureEnum value)
        {
            // Several statuses share a label: every draft state gives "Brouillon" and several
            // integrated states give "Intégrée". A label therefore cannot be mapped back to one
            // status, and any member without a case returns an empty string.
            switch(value)
            {
                case StatutFactureEnum.FactureBrouillon:
                    return "Brouillon";
                case StatutFactureEnum.FactureBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case StatutFactureEnum.FactureEditee:
                    return "Editée";
                case StatutFactureEnum.FactureIntegrerEnCompta:
                    return "Intégrée";
                case StatutFactureEnum.FactureDesactivee:
                    return "Désactivée";
                case StatutFactureEnum.FactureAutoForDesactiveAvoir:
                    return "Facture auto";
                case StatutFactureEnum.FactureAcompteBrouillon:
                    return "Brouillon";
                case StatutFactureEnum.FactureAcompteBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case StatutFactureEnum.FactureAcompteEditee:
                    return "Editée";
                case StatutFactureEnum.FactureAcompteIntegree:
                    return "Intégrée";
                case StatutFactureEnum.FactureAcompteDesactivee:
                    return "Désactivée";
                case StatutFactureEnum.FactureAcompteIntegreeEtDeduite:
                    return "Intégrée";
                case StatutFactureEnum.FactureAcompteIntegreeAvantCbo:
                    return "Intégrée";
                case StatutFactureEnum.FactureAcompteEditeeEtUtilisee:
                    return "Utilisée";
                case StatutFactureEnum.AvoirBrouillon:
                    return "Brouillon";
                case StatutFactureEnum.AvoirBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case StatutFactureEnum.AvoirEditer:
                    return "Edité";
                case StatutFactureEnum.AvoirIntegrerEnCompta:
                    return "Intégré";
                case StatutFactureEnum.Avoir_desactiver:
                    return "Désactivée";
                case StatutFactureEnum.AvoirAutoForDesactiveFacture:
                    return "Avoir auto";
                // Both quote statuses display "Devis", with or without a manual number.
                case StatutFactureEnum.Devis:
                    return "Devis";
                case StatutFactureEnum.DevisAvecNumeroManuel:
                    return "Devis";
                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Takes the raw stored number instead of an enum and compares it with each member cast to
        /// short. For example, (short)StatutFactureEnum.FactureEditee gives "Editée", and a number
        /// that matches no case gives an empty string.
        /// </summary>
        public static string GetLibelle(short value)
        {
            // C# rejects duplicate case labels, so every member listed here has a distinct number.
            // For each listed member, the result equals what the enum overload returns for that
            // member.
            switch (value)
            {
                case (short)StatutFactureEnum.FactureBrouillon:
                    return "Brouillon";
                case (short)StatutFactureEnum.FactureBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case (short)StatutFactureEnum.FactureEditee:
                    return "Editée";
                case (short)StatutFactureEnum.FactureIntegrerEnCompta:
                    return "Intégrée";
                case (short)StatutFactureEnum.FactureDesactivee:
                    return "Désactivée";
                case (short)StatutFactureEnum.FactureAutoForDesactiveAvoir:
                    return "Facture auto";
                case (short)StatutFactureEnum.FactureAcompteBrouillon:
                    return "Brouillon";
                case (short)StatutFactureEnum.FactureAcompteBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case (short)StatutFactureEnum.FactureAcompteEditee:
                    return "Editée";
                case (short)StatutFactureEnum.FactureAcompteIntegree:
                    return "Intégrée";
                case (short)StatutFactureEnum.FactureAcompteDesactivee:
                    return "Désactivée";
                case (short)StatutFactureEnum.FactureAcompteIntegreeEtDeduite:
                    return "Intégrée";
                case (short)StatutFactureEnum.FactureAcompteIntegreeAvantCbo:
                    return "Intégrée";
                case (short)StatutFactureEnum.FactureAcompteEditeeEtUtilisee:
                    return "Utilisée";
                case (short)StatutFactureEnum.AvoirBrouillon:
                    return "Brouillon";
                case (short)StatutFactureEnum.AvoirBrouillonAvecNumeroManuel:
                    return "Brouillon";
                case (short)StatutFactureEnum.AvoirEditer:
                    return "Edité";
                case (short)StatutFactureEnum.AvoirIntegrerEnCompta:
                    return "Intégré";
                case (short)StatutFactureEnum.Avoir_desactiver:
                    return "Désactivée";
                case (short)StatutFactureEnum.AvoirAutoForDesactiveFacture:
                    return "Avoir auto";
                case (short)StatutFactureEnum.Devis:
                    return "Devis";
                case (short)StatutFactureEnum.DevisAvecNumeroManuel:
                    return "Devis";
                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Enum.IsDefined accepts only declared member numbers. Null, or any other number, falls
        /// back to the enum value whose underlying number is 0.
        /// </summary>
        public static StatutFactureEnum GetValue(Nullable<short> value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(StatutFactureEnum), value.Value))
                {
                    // Enum.ToObject turns the checked number into its member, so a declared 0
                    // gives the same result as the fallback below.
                    return (StatutFactureEnum)Enum.ToObject(typeof(StatutFactureEnum), value.Value);
                }
            }
            //par défaut
            return (StatutFactureEnum)Enum.ToObject(typeof(StatutFactureEnum), 0);
        }


        #region Méthodes pour remplir lst_StatutFacture
        /// <summary>
        /// créé une une instance Billing depuis un enum
        /// </summary>
        /// <param name="IdStatut"></param>
        /// <returns></returns>
        private static StatutFacture CreateStatutFacture(StatutFactureEnum IdStatut)
        {
            // The identifier is the member's number cast to short and the label comes from
            // GetLibelle, so both fields stay consistent with the enum.
            StatutFacture fact = new StatutFacture();

            fact.IdStatut = (short)IdStatut;
            fact.Libelle = GetLibelle(IdStatut);



            return fact;

        }

        /// <summary>
        /// Created on the first GetStatutFactures call and reused after that. Every caller receives
        /// this same instance, so adding or removing items changes what later calls return.
        /// </summary>
        private static StatutFactureList m_StatutFactures = null;
        /// <summary>
        /// retourne la liste des Billing associé à l'enumération
        /// </summary>
        /// <returns></returns>
        public static StatutFactureList GetStatutFactures()
        {
            if (m_StatutFactures == null)
            {
                m_StatutFactures = new StatutFactureList();

                // The list holds twenty items in this insertion order, which is the order callers
                // see. It differs from the switch order; for example,
                // FactureAcompteIntegreeEtDeduite comes before FactureAcompteDesactivee, and
                // AvoirAutoForDesactiveFacture comes before Avoir_desactiver.
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureBrouillon));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureBrouillonAvecNumeroManuel));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureEditee));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureIntegrerEnCompta));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureDesactivee));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAutoForDesactiveAvoir));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteBrouillon));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteBrouillonAvecNumeroManuel));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteEditee));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteIntegree));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteIntegreeEtDeduite));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteDesactivee));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.FactureAcompteEditeeEtUtilisee));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.AvoirBrouillon));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.AvoirBrouillonAvecNumeroManuel));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.AvoirEditer));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.AvoirIntegrerEnCompta));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.AvoirAutoForDesactiveFacture));
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.Avoir_desactiver));
                // FactureAcompteIntegreeAvantCbo and DevisAvecNumeroManuel have labels in
                // GetLibelle but are not added here, so StatutFactureList.GetById on this list
                // returns null for their numbers.
                m_StatutFactures.Add(CreateStatutFacture(StatutFactureEnum.Devis));
            }
            return m_StatutFactures;
        }



        #endregion

        #endregion
    }
}
#endregion
