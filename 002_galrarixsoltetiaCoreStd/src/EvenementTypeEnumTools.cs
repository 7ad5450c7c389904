/*
 * Maps EvenementTypeEnum values to display labels and to upper-case table names through two
 * parallel switches. It also converts nullable Int16 values back into the enum and builds one
 * shared EvenementTypeList of EvenementType objects. GetEvenementTypes creates that list on its
 * first call, and each later call returns the same instance, so a change one caller makes to it is
 * seen by all others.
 */
namespace galrarix.soltetia.CoreStd
{
    public class EvenementTypeEnumTools
    {
        /// <summary>
        /// Liste des types d'evenement.
        /// </summary>
        private static EvenementTypeList m_EvenementTypes;
        /// <summary>
        /// The private constructor leaves only the static members usable.
        /// </summary>
        private EvenementTypeEnumTools()
        {
        }

        /// <summary>
        /// Retourner le libellé du type d'événement.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static System.String GetLibelle(EvenementTypeEnum value)
        {
            // Any enum value other than the three listed cases falls to the default and yields an
            // empty string rather than an exception.
            switch (value)
            {
                case EvenementTypeEnum.Location:
                    {
                        return "Location";
                    }

                case EvenementTypeEnum.Livraison:
                    {
                        return "Livraison";
                    }
                case EvenementTypeEnum.Alarme:
                    {
                        return "Alarme";
                    }

                default:
                    {
                        return string.Empty;
                    }
            }
        }

        /// <summary>
        /// Retourner le nom de la table associée au type d'événement
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static System.String GetNomTableBdd(EvenementTypeEnum value)
        {
            // This switch must stay in step with GetLibelle. A value added to the enum needs a
            // case in both switches, or it gets an empty label and an empty table name.
            switch (value)
            {
                case EvenementTypeEnum.Location:
                    {
                        return "LOCATION";
                    }

                case EvenementTypeEnum.Livraison:
                    {
                        return "LIVRAISON";
                    }
                case EvenementTypeEnum.Alarme:
                    {
                        return "ALARME";
                    }

                default:
                    {
                        return string.Empty;
                    }
            }
        }

        public static EvenementTypeEnum GetValue(System.Nullable<System.Int16> value)
        {
            // Null and any number that names no defined member both fall through to the enum value
            // 0. For example, if 5 names no member, GetValue(5) returns the same result as
            // GetValue(null).
            if (value.HasValue)
            {
                if (System.Enum.IsDefined(typeof(EvenementTypeEnum), value.Value))
                {
                    return (EvenementTypeEnum)System.Enum.ToObject(typeof(EvenementTypeEnum), value.Value);
                }
            }

            return (EvenementTypeEnum)System.Enum.ToObject(typeof(EvenementTypeEnum), 0);
        }

        /// <summary>
        /// Construire un objet de type EvenementType d'après la valeur passé en paramètre.
        /// </summary>
        /// <param name="IdIEvenementType">Valeur d'un EvenementTypeEnum</param>
        /// <returns>objet de type EvenementType</returns>
        private static EvenementType CreateEvenementType(EvenementTypeEnum IdIEvenementType)
        {
            EvenementType EvenementType = new EvenementType();
            // The enum value is narrowed to Int16 so that it fits IdEvenementType.
            EvenementType.IdEvenementType = (System.Int16)IdIEvenementType;
            EvenementType.Libelle = GetLibelle(IdIEvenementType);

            return EvenementType;
        }

        /// <summary>
        /// Construire et retourner la liste des objets de type EvenementType
        /// </summary>
        /// <returns></returns>
        public static EvenementTypeList GetEvenementTypes()
        {
            // The list is created lazily: it is filled once, in the order Location, Livraison,
            // Alarme, and reused on every later call.
            if (m_EvenementTypes == null)
            {
                m_EvenementTypes = new EvenementTypeList();

                m_EvenementTypes.Add(CreateEvenementType(EvenementTypeEnum.Location));
                m_EvenementTypes.Add(CreateEvenementType(EvenementTypeEnum.Livraison));
                m_EvenementTypes.Add(CreateEvenementType(EvenementTypeEnum.Alarme));

            }

            return m_EvenementTypes;
        }
    }
}
