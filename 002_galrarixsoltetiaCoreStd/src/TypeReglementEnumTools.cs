using System;

namespace galrarix.soltetia.CoreStd 
{
    #region enum critéres de choix des documents
    /// <summary>
	/// Description résumée de TypeReglementEnumTools.
	/// </summary>
    public sealed class TypeReglementEnumTools
	{
		#region constructeur/destructeur
		/// <summary>
		/// Constructeur de la classe
		/// </summary>
		private TypeReglementEnumTools()
		{
		}	
		#endregion

		#region methodes statics

		/// <summary>
		/// retourne le libelle associé à l'enumération
		/// </summary>
		/// <param name="value">valeur de l'enumeration</param>
		/// <returns>string libellé associé à la valeur</returns>
        public static string GetLibelle(TypeReglementEnum value)
		{
			switch(value)
			{
                case TypeReglementEnum.Classique:
                    return "Classique";
                case TypeReglementEnum.Acompte:
                    return "Acompte";
                default:
                    return string.Empty;
			}
		}

        /// <summary>
        /// Null input, or a number with no name in the enum, falls back to the member whose value
        /// is 0. IsDefined requires the enum's underlying type to be short.
        /// </summary>
        public static TypeReglementEnum GetValue(Nullable<short> value)
        {
            if (value != null)
            {
                if (Enum.IsDefined(typeof(TypeReglementEnum), value.Value))
                {
                    return (TypeReglementEnum)Enum.ToObject(typeof(TypeReglementEnum), value.Value);
                }
            }
            //par défaut
            return (TypeReglementEnum)Enum.ToObject(typeof(TypeReglementEnum), 0);
        }


        #region Méthodes pour remplir TypeOperationComptes
        /// <summary>
        /// créé une une instance TypeReglement depuis un enum
        /// </summary>
        /// <param name="Id"></param>
        /// <returns></returns>
        private static TypeReglement CreateTypeReglement(TypeReglementEnum Id)
        {
            TypeReglement dataType = new TypeReglement();

            dataType.Id = (short)Id;
            dataType.Libelle = GetLibelle(Id);

            return dataType;

        }

        /// <summary>
        /// Built once, shared and unlocked; it holds Classique followed by Acompte.
        /// </summary>
        private static TypeReglementList m_TypeReglements = null;
        /// <summary>
        /// retourne la liste des TypeReglement associé à l'enumération
        /// </summary>
        /// <returns></returns>
        public static TypeReglementList GetTypeReglements()
        {
            if (m_TypeReglements == null)
            {
                m_TypeReglements = new TypeReglementList();
                m_TypeReglements.Add(CreateTypeReglement(TypeReglementEnum.Classique));
                m_TypeReglements.Add(CreateTypeReglement(TypeReglementEnum.Acompte));
            }
            return m_TypeReglements;
        }
        #endregion
        #endregion

    }
}
#endregion
