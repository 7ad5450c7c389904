using System;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Classe statique concrétisant l'énumération LocationTypeEnum.
    /// </summary>
    public sealed class  LocationTypeEnumTools
    {
        /// <summary>
        /// Liste des types de locations.
        /// </summary>
        private static LocationTypeList m_LocationTypes;


        /// <summary>
        /// Constructeur privé
        /// </summary>
        private LocationTypeEnumTools()
        {
        }

        #region StaticMethod

        /// <summary>
        /// Un libellé est associé à la valeur de LocationTypeEnum passé en paramètre.
        /// </summary>
        /// <param name="value">Une valeur de LocationTypeEnum</param>
        /// <returns>Le libellé associé à la valeur en paramètre.</returns>
        public static string GetLibelle(LocationTypeEnum value)
        {
            // The labels are fixed in code and accented for display. Unknown values give an empty
            // string.
            switch (value)
            {
                case LocationTypeEnum.demonstration:
                    {
                        return "Démonstration";
                    }

                case LocationTypeEnum.location:
                    {
                        return "Location";
                    }
                case LocationTypeEnum.pret:
                    {
                        return "Prêt";
                    }

                default:
                    {
                        return string.Empty;
                    }
            }
        }

        /// <summary>
        /// Conversion d'un enregistrement tirée de la base de donnée en une valeur de l'énumération.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static LocationTypeEnum GetValue(System.Nullable<System.Int16> value)
        {
            // Null, or a number that is not a defined member, falls back to the member whose value
            // is 0.
            if (value.HasValue)
            {
                if (System.Enum.IsDefined(typeof(LocationTypeEnum), value.Value))
                {
                    return (LocationTypeEnum)System.Enum.ToObject(typeof(LocationTypeEnum), value.Value);
                }
            }

            // This is the fallback path. For example, an input of 42 with no member returns
            // (LocationTypeEnum)0.
            return (LocationTypeEnum)System.Enum.ToObject(typeof(LocationTypeEnum), 0);
        }

        /// <summary>
        /// Construire un objet de type LocationType d'après la valeur passé en paramètre.
        /// </summary>
        /// <param name="IdLocationType">Valeur d'un LocationTypeEnum</param>
        /// <returns>objet de type LocationType</returns>
        private static LocationType CreateLocationType(LocationTypeEnum IdLocationType)
        {
            LocationType LocationType = new LocationType();
            // The cast to Int16 requires every enum value to fit in 16 bits.
            LocationType.IdLocationType = (System.Int16)IdLocationType;
            LocationType.Libelle = GetLibelle(IdLocationType);

            return LocationType;
        }

        /// <summary>
        /// Construire et retourner la liste des objets de type LocationType
        /// </summary>
        /// <returns></returns>
        public static LocationTypeList GetLocationTypes()
        {
            // Lazily built once with no lock. All callers share this instance, so changing it
            // affects every later call.
            if (m_LocationTypes == null)
            {
                m_LocationTypes = new LocationTypeList();

                // List order is location, pret, demonstration, which differs from the case order
                // in GetLibelle. Bound displays follow this order.
                m_LocationTypes.Add(CreateLocationType(LocationTypeEnum.location));
                m_LocationTypes.Add(CreateLocationType(LocationTypeEnum.pret));
                m_LocationTypes.Add(CreateLocationType(LocationTypeEnum.demonstration));

            }

            return m_LocationTypes;
        }

        #endregion
    }
}
