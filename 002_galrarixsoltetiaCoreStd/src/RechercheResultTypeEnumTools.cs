/*
 * Maps RechercheResultTypeEnum values to display labels, converts stored short codes back into
 * enum members, and builds the list of RechercheResultType entries. GetLibelle works on the raw
 * short code, so CreateRechercheResultType can feed the same number to both Id and Libelle. Unlike
 * the other enum helpers here, this class is declared static, and its list method builds a new
 * list on every call.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public static class RechercheResultTypeEnumTools
    {
        private static RechercheResultTypeList m_RechercheResultTypes;

        /// <summary>
        /// Takes the numeric code rather than the enum; each case casts a member to int and
        /// compares it with the widened short. Unknown codes give an empty string rather than a
        /// placeholder label.
        /// </summary>
        public static string GetLibelle(System.Int16 value)
        {
            switch (value)
            {
                case (int)RechercheResultTypeEnum.ItemForm : return "Item 2018";
                case (int)RechercheResultTypeEnum.ItemGenerique: return "Item Généric";
                case (int)RechercheResultTypeEnum.Materiel: return "Matériel / Véhicule";
                case (int)RechercheResultTypeEnum.BienImmobilier: return "Bien Immobilier";
                case (int)RechercheResultTypeEnum.Personne: return "Personne";                
                case (int)RechercheResultTypeEnum.Location: return "Location";
                case (int)RechercheResultTypeEnum.Evenement: return "Evenement";
                case (int)RechercheResultTypeEnum.Livraison: return "Livraison";
                // The Panne member is shown with the label Alarme.
                case (int)RechercheResultTypeEnum.Panne: return "Alarme";

                case (int)RechercheResultTypeEnum.Item: return "Item";
                case (int)RechercheResultTypeEnum.Client: return "Client";
                
                case (int)RechercheResultTypeEnum.Facture: return "Facture";
                case (int)RechercheResultTypeEnum.FactureAvoir: return "Facture d'avoir";
                case (int)RechercheResultTypeEnum.FactureAcompte: return "Facture d'acompte";
                case (int)RechercheResultTypeEnum.ArticleComtable: return "Article comptable";
            }

            return "";
        }

        /// <summary>
        /// Null or a number that is not a defined member falls back to the enum value 0, which
        /// Enum.ToObject returns even if no member is named 0.
        /// </summary>
        public static RechercheResultTypeEnum GetValue(Nullable<Int16> value)
        {
            if (value.HasValue)
            {
                if (Enum.IsDefined(typeof(RechercheResultTypeEnum), value.Value))
                    return (RechercheResultTypeEnum)Enum.ToObject(typeof(RechercheResultTypeEnum), value.Value);
            }
            return (RechercheResultTypeEnum)Enum.ToObject(typeof(RechercheResultTypeEnum), 0);
        }

        /// <summary>
        /// Id and Libelle both come from the same short code, so they always agree.
        /// </summary>
        private static RechercheResultType CreateRechercheResultType(short IdRechercheResultType)
        {
            RechercheResultType oRechResultType = new RechercheResultType()
            {
                Id = IdRechercheResultType,
                Libelle = GetLibelle(IdRechercheResultType),
            };
            return oRechResultType;
        }

        /// <summary>
        /// Builds a fresh list in a local on every call and does not write the static field, so
        /// each caller gets its own copy. The order here is the display order, not the order of the enum
        /// values.
        /// </summary>
        public static RechercheResultTypeList GetRechercheResultTypes()
        {
            // The list holds all fifteen members that GetLibelle labels, each once, so no entry
            // gets an empty label.
            RechercheResultTypeList m_RechercheResultTypes = new RechercheResultTypeList();
            // Each (int) cast is a constant expression, so C# converts it to the short parameter
            // implicitly; a member value outside the short range would not compile.
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Item));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.ItemGenerique));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.BienImmobilier));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Materiel));            
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.ItemForm));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Personne));

            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Evenement));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Location));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Livraison));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Panne));

            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Client));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.Facture));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.FactureAvoir));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.FactureAcompte));
            m_RechercheResultTypes.Add(CreateRechercheResultType((int)RechercheResultTypeEnum.ArticleComtable));
            return m_RechercheResultTypes;
        }
    }
}
