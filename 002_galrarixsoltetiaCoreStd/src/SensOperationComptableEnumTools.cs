using System;

namespace galrarix.soltetia.CoreStd 
{
    #region enum critéres de choix des documents
    /// <summary>
	/// Description résumée de SensOperationComptableEnumTools.
	/// </summary>
    public sealed class SensOperationComptableEnumTools
	{
		#region constructeur/destructeur
		/// <summary>
		/// Constructeur de la classe
		/// </summary>
		private SensOperationComptableEnumTools()
		{
		}	
		#endregion

		#region methodes statics

		/// <summary>
		/// retourne le libelle associé à l'enumération
		/// </summary>
		/// <param name="value">valeur de l'enumeration</param>
		/// <returns>string libellé associé à la valeur</returns>
        public static string GetLibelle(SensOperationComptableEnum value)
		{
			switch(value)
			{
                case SensOperationComptableEnum.Debit:
                    return "Débit";
                case SensOperationComptableEnum.Credit:
                    return "Crédit";
                // Any other value, including a number cast to the enum that has no name, gives an
                // empty label rather than an exception.
                default:
                    return string.Empty;
			}
		}

        /// <summary>
        /// Null input, or a number that is not defined in the enum, falls back to the member whose
        /// value is 0, even if no member has that value.
        /// </summary>
        public static SensOperationComptableEnum GetValue(Nullable<short> value)
        {
            if (value != null)
            {
                // IsDefined is given a short, so the enum's underlying type must be short;
                // otherwise this throws ArgumentException.
                if (Enum.IsDefined(typeof(SensOperationComptableEnum), value.Value))
                {
                    return (SensOperationComptableEnum)Enum.ToObject(typeof(SensOperationComptableEnum), value.Value);
                }
            }
            //par défaut
            return (SensOperationComptableEnum)Enum.ToObject(typeof(SensOperationComptableEnum), 0);
        }


        #region Méthodes pour remplir SensOperationComptes
        /// <summary>
        /// créé une une instance OperationComptes depuis un enum
        /// </summary>
        /// <param name="Id"></param>
        /// <returns></returns>
        private static SensOperationComptable CreateSensOperationComptable(SensOperationComptableEnum Id)
        {
            SensOperationComptable dataSens = new SensOperationComptable();

            dataSens.Id = (short)Id;
            dataSens.Libelle = GetLibelle(Id);

            return dataSens;

        }

        /// <summary>
        /// Built once and then shared by every caller. A change made by one caller to the returned
        /// list is seen by all. The lazy build has no lock, so two threads can build separate
        /// lists.
        /// </summary>
        private static SensOperationComptableList m_SensOperationComptes = null;
        /// <summary>
        /// retourne la liste des OperationComptes associé à l'enumération
        /// </summary>
        /// <returns></returns>
        public static SensOperationComptableList GetSensOperationComptables()
        {
            if (m_SensOperationComptes == null)
            {
                m_SensOperationComptes = new SensOperationComptableList();
                m_SensOperationComptes.Add(CreateSensOperationComptable(SensOperationComptableEnum.Debit));
                m_SensOperationComptes.Add(CreateSensOperationComptable(SensOperationComptableEnum.Credit));
            }
            return m_SensOperationComptes;
        }
        #endregion
        #endregion

    }
}
#endregion
