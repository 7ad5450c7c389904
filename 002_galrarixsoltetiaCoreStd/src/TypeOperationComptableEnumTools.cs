/*
 * Supplies French labels for TypeOperationComptableEnum members, converts nullable shorts into
 * that enum, and caches a static list of TypeOperationComptable objects. Each list item is built
 * through CreateTypeOperationComptable, which takes its label from GetLibelle. All members are
 * static and the private constructor prevents instances.
 */
using System;

namespace galrarix.soltetia.CoreStd 
{
    #region enum critéres de choix des documents

    /// <summary>
    /// Description résumée de TypeOperationComptableEnumTools.
    /// </summary>
    public sealed class TypeOperationComptableEnumTools
    {
        #region constructeur/destructeur
        /// <summary>
        /// Constructeur de la classe
        /// </summary>
        private TypeOperationComptableEnumTools()
        {
        }	
        #endregion

        #region methodes statics

        /// <summary>
        /// retourne le libelle associé à l'enumération
        /// </summary>
        /// <param name="value">valeur de l'enumeration</param>
        /// <returns>string libellé associé à la valeur</returns>
        public static string GetLibelle(TypeOperationComptableEnum value)
        {
            // Any member other than the four purchase and sale kinds returns an empty string.
            switch(value)
            {
                case TypeOperationComptableEnum.AchatService:
                    return "Achat de services";
                case TypeOperationComptableEnum.VenteService:
                    return "Vente de services";
                case TypeOperationComptableEnum.AchatBien:
                    return "Achat de biens";
                case TypeOperationComptableEnum.VenteBien:
                    return "Vente de biens";
                default:
                    return string.Empty;
            }
        }

        public static TypeOperationComptableEnum GetValue(Nullable<short> value)
        {
            // Null, or an undeclared number, gives the enum value numbered 0; a declared number is
            // converted with Enum.ToObject.
            if (value != null)
            {
                if (Enum.IsDefined(typeof(TypeOperationComptableEnum), value.Value))
                {
                    return (TypeOperationComptableEnum)Enum.ToObject(typeof(TypeOperationComptableEnum), value.Value);
                }
            }
            //par défaut
            return (TypeOperationComptableEnum)Enum.ToObject(typeof(TypeOperationComptableEnum), 0);
        }


        #region Méthodes pour remplir TypeOperationComptes
        /// <summary>
        /// créé une une instance OperationComptes depuis un enum
        /// </summary>
        /// <param name="Id"></param>
        /// <returns></returns>
        private static TypeOperationComptable CreateTypeOperationComptable(TypeOperationComptableEnum Id)
        {
            // Id is the member's number cast to short and Libelle is its label from GetLibelle, so
            // the two fields of a listed item always agree.
            TypeOperationComptable dataType = new TypeOperationComptable();

            dataType.Id = (short)Id;
            dataType.Libelle = GetLibelle(Id);

            return dataType;

        }

        /// <summary>
        /// Filled on the first GetTypeOperationComptables call and then returned to every caller as
        /// the same instance, so changes made by one caller persist for all later calls.
        /// </summary>
        private static TypeOperationComptableList m_TypeOperationComptes = null;
        /// <summary>
        /// retourne la liste des OperationComptes associé à l'enumération
        /// </summary>
        /// <returns></returns>
        public static TypeOperationComptableList GetTypeOperationComptables()
        {
            if (m_TypeOperationComptes == null)
            {
                m_TypeOperationComptes = new TypeOperationComptableList();
                // Only the two sale kinds go into the list, VenteService then VenteBien.
                // AchatService and AchatBien have labels but are not added, so GetById on this
                // list returns null for them.
                m_TypeOperationComptes.Add(CreateTypeOperationComptable(TypeOperationComptableEnum.VenteService));
                m_TypeOperationComptes.Add(CreateTypeOperationComptable(TypeOperationComptableEnum.VenteBien));
            }
            return m_TypeOperationComptes;
        }
        #endregion
        #endregion
    }
}
#endregion
