/*
 * Maps CiviliteTypeEnum values to long and short French labels, converts a nullable short into an
 * enum value, and builds a cached list of CiviliteType objects. GetCiviliteTypes creates each
 * entry through CreateCiviliteType, which takes its label from GetLibelle. The list is kept in a
 * static field, so later calls return the same list instance.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public sealed class CiviliteTypeEnumTools
    {
        #region "membres"

        private static CiviliteTypeList m_CiviliteTypes;
        #endregion

        #region "constructeurs"

        /// <summary>
        /// Private constructor: the class is only used through its static members.
        /// </summary>
        private CiviliteTypeEnumTools()
        {
        }
        #endregion

        #region "tools récrits"

        /// <summary>
        /// Any value outside the three named members yields an empty string, unlike
        /// GetLibelleCourt, which falls back to a text.
        /// </summary>
        public static string GetLibelle(CiviliteTypeEnum value)
        {
            switch (value)
            {
                case CiviliteTypeEnum.monsieur:
                    return "Monsieur";
                case CiviliteTypeEnum.madame:
                    return "Madame";
                case CiviliteTypeEnum.mademoiselle:
                    return "Mademoiselle";
            }
            return string.Empty;
        } 

        public static string GetLibelleCourt(CiviliteTypeEnum value)
        {
            switch (value)
            {
                case CiviliteTypeEnum.monsieur:
                    return "M.";
                case CiviliteTypeEnum.madame:
                    return "Mme";
                case CiviliteTypeEnum.mademoiselle:
                    return "Melle";
            }
            return "Indeterminée";
        } 

        /// <summary>
        /// Returns the enum member for a defined value; a null value or an undefined number gives
        /// the enum value 0 instead.
        /// </summary>
        public static CiviliteTypeEnum GetValue(short? value)
        {
            // trouver le bon registre
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof (CiviliteTypeEnum), value.Value))
                {
                    return (CiviliteTypeEnum)Enum.ToObject(typeof(CiviliteTypeEnum), value.Value);
                }
            }
            return (CiviliteTypeEnum)Enum.ToObject(typeof(CiviliteTypeEnum), 0);
        }

        #endregion

        #region "Méthodes statiques"

        /// <summary>
        /// Cretion d'un Registre
        /// </summary>
        private static CiviliteType CreateCiviliteType(CiviliteTypeEnum IdCiviliteType)
        {
            CiviliteType registre = new CiviliteType();

            registre.IdCiviliteType = (short)IdCiviliteType;
            registre.Libelle = CiviliteTypeEnumTools.GetLibelle(IdCiviliteType);

            return registre;
        }

        /// <summary>
        /// Built on the first call in the order madame, mademoiselle, monsieur; callers share the
        /// cached instance, so anything they add or remove is seen by every later caller.
        /// </summary>
        public static CiviliteTypeList GetCiviliteTypes()
        {
            // creation d un liste de registre
            if (m_CiviliteTypes == null)
            {
                m_CiviliteTypes = new CiviliteTypeList();
                m_CiviliteTypes.Add(CreateCiviliteType(CiviliteTypeEnum.madame));
                m_CiviliteTypes.Add(CreateCiviliteType(CiviliteTypeEnum.mademoiselle));
                m_CiviliteTypes.Add(CreateCiviliteType(CiviliteTypeEnum.monsieur));
            }
            return m_CiviliteTypes;
        }

        #endregion

    }
}
