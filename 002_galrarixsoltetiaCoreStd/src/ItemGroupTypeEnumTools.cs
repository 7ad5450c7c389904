/*
 * Maps ItemGroupTypeEnum values to French display labels and to database table names, turns
 * nullable short numbers back into enum values, and builds ItemGroupType lists for selection. The
 * list builders create each ItemGroupType from the enum value and take its label from GetLibelle,
 * so the labels are defined in one place.
 */
using System;
using galrarix.soltetia.CoreStd;    

namespace galrarix.soltetia.CoreStd {
    public static class ItemGroupTypeEnumTools {
        /// <summary>
        /// Shared field; the builder methods build each list in a local and do not write it.
        /// </summary>
        private static ItemGroupTypeList m_ItemGroupTypes;

        /// <summary>
        /// Any value not named in the switch falls to default and returns string.Empty.
        /// </summary>
        public static string GetLibelle(ItemGroupTypeEnum value) {
            switch (value) {
                case ItemGroupTypeEnum.TousLesTypes:
                    return "Tous les éléments";
                case ItemGroupTypeEnum.Generic:
                    return "Module Généric";
                case ItemGroupTypeEnum.MaterielTP:
                    return "Matériel TP";
                case ItemGroupTypeEnum.BienImmobilier:
                    return "Biens Immobiliers";
                case ItemGroupTypeEnum.Personne:
                    return "Personne";
                case ItemGroupTypeEnum.Item2018:
                    return "Objets / Véhicules / Biens Immo";
                default:
                    break;
            }
            return string.Empty;
        }

        /// <summary>
        /// TousLesTypes has no table and gets string.Empty, like any other unlisted value.
        /// </summary>
        public static string GetNomTableBdd(ItemGroupTypeEnum value) {
            switch (value) {
                case ItemGroupTypeEnum.Generic:
                    return "generic_item";
                case ItemGroupTypeEnum.MaterielTP:
                    return "materiel_tp";
                case ItemGroupTypeEnum.BienImmobilier:
                    return "bien_immobilier";
                case ItemGroupTypeEnum.Personne:
                    return "personne";
                case ItemGroupTypeEnum.Item2018:
                    return "item_2018";
                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Null, or a number not defined in the enum, returns the enum value numbered 0; a defined
        /// number, such as the one for Item2018, converts directly.
        /// </summary>
        public static ItemGroupTypeEnum GetValue(Int16? value) {
            if(value != null) {
                if (Enum.IsDefined(typeof(ItemGroupTypeEnum), value.Value)) {
                    return (ItemGroupTypeEnum)Enum.ToObject(typeof(ItemGroupTypeEnum), value.Value);
                }
            }
            return (ItemGroupTypeEnum)Enum.ToObject(typeof(ItemGroupTypeEnum), 0);

        }

        /// <summary>
        /// Copies the enum's number as Int16 into the id and takes the label from GetLibelle.
        /// </summary>
        private static ItemGroupType CreateItemGroupType(ItemGroupTypeEnum IdItemGroupType) {
            ItemGroupType _ItemGroupType = new ItemGroupType();
            _ItemGroupType.IdItemGroupType = (System.Int16)IdItemGroupType;
            _ItemGroupType.Libelle = GetLibelle(IdItemGroupType);
            return _ItemGroupType;
        }

        /// <summary>
        /// Returns a new list on every call, with TousLesTypes first and Item2018 second; other
        /// enum members are not included.
        /// </summary>
        public static ItemGroupTypeList GetItemGroupTypes() {
            ItemGroupTypeList m_ItemGroupTypes = new ItemGroupTypeList();
            m_ItemGroupTypes.Add(CreateItemGroupType(ItemGroupTypeEnum.TousLesTypes));
            m_ItemGroupTypes.Add(CreateItemGroupType(ItemGroupTypeEnum.Item2018));
            return m_ItemGroupTypes;
        }

        /// <summary>
        /// Same as GetItemGroupTypes without the TousLesTypes entry, giving a one-element list that
        /// holds Item2018.
        /// </summary>
        public static ItemGroupTypeList GetItemGroupTypesWithoutTousLesElements() {
            ItemGroupTypeList m_ItemGroupTypes = new ItemGroupTypeList();
            m_ItemGroupTypes.Add(CreateItemGroupType(ItemGroupTypeEnum.Item2018));
            return m_ItemGroupTypes;
        }

    }
}
