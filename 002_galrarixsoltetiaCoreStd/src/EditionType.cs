/*
 * Turns edition type enum members into displayable entries: GetLibelle maps a member to its French
 * label, CreateRapportType wraps a member's numeric value and label in an EditionType, and the
 * four Get methods build fixed groups of those entries for reports and for invoice, credit-note
 * and quote models. GetValue converts a nullable short back into an EditionTypeEnum and falls back
 * to the zero value. EditionTypeList adds lookup by id on top of List<EditionType>. Each Get
 * method builds a new list on every call, so callers never share an instance.
 */
using System;

using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Plain pair of a numeric id and a label with no validation; CreateRapportType sets id from
	/// the enum member's value, so ids line up with EditionTypeEnum values and GetById can search
	/// by them.
	/// </summary>
	public class EditionType
    {
        private int m_id;
        private string m_Libelle;

        public int id { get{return m_id;} set{m_id = value;} }
        public string Libelle { get{return m_Libelle;} set{m_Libelle = value;} }
    }

    public class EditionTypeEnumTools
    {
        /// <summary>
        /// The private constructor prevents instances; every member of this class is static.
        /// </summary>
        private EditionTypeEnumTools(){}

        /// <summary>
        /// Returns the label for the given member. Any member without a case here, and any cast
        /// number with no member, gets String.Empty rather than an exception, so a newly added enum
        /// member shows a blank label until a case is written for it. Example: Facture2018_v3
        /// returns "Modèle n° 3 - Facture avec détails réduction".
        /// </summary>
        public static string GetLibelle(EditionTypeEnum value)
        {
            switch (value)
            {
                case EditionTypeEnum.ListeDesLocations:
                    return "Liste des locations";
                case EditionTypeEnum.ListeDesLivraisons:
                    return "Liste des livraisons";
                case EditionTypeEnum.PlanningGraphique:
                    return "Impression du planning";

                case EditionTypeEnum.StatFrequenceLocation:
                    return "Fréquence location véhicule / biens";
                case EditionTypeEnum.ListeEmplacementItem:
                    return "Liste emplacements véhicule / biens";

                case EditionTypeEnum.Facture2018_v1:
                    return "Modèle n° 1 - Facture simple";
                case EditionTypeEnum.Facture2018_v2:
                    return "Modèle n° 2 - Facture simple";
                case EditionTypeEnum.Facture2018_v3:
                    return "Modèle n° 3 - Facture avec détails réduction";
                case EditionTypeEnum.Facture2018_v4:
                    return "Modèle n° 4 - Facture avec détails réduction";
                

                case EditionTypeEnum.Avoir2018_v1:
                    return "Modèle n° 1 - Avoir simple";
                case EditionTypeEnum.Avoir2018_v2:
                    return "Modèle n° 2 - Avoir simple";
                case EditionTypeEnum.Avoir2018_v3:
                    return "Modèle n° 3 - Avoir avec détails réduction";
                case EditionTypeEnum.Avoir2018_v4:
                    return "Modèle n° 4 - Avoir avec détails réduction";

                case EditionTypeEnum.Devis2018_v1:
                    return "Modèle n° 1 - Devis simple";
                case EditionTypeEnum.Devis2018_v2:
                    return "Modèle n° 2 - Devis simple";
                case EditionTypeEnum.Devis2018_v3:
                    return "Modèle n° 3 - Devis avec détails réduction";
                case EditionTypeEnum.Devis2018_v4:
                    return "Modèle n° 4 - Devis avec détails réduction";

                case EditionTypeEnum.ExportEcritureComptable:
                    return "Export Ecritures Comptables";

                case EditionTypeEnum.ListeDesLocationAvecDetailClient:
                    return "Liste des locations avec détails client";


                case EditionTypeEnum.ContratLoc2018:
                    return "Contrat Location";

                case EditionTypeEnum.ContratLoc2018_sans_CG:
                    return "Contrat Location sans CG";

                case EditionTypeEnum.ContratLocTravel2018:
                    return "Contrat Location Travel";

                case EditionTypeEnum.ContratLocTravel2018_sans_CG:
                    return "Contrat Location Travel sans CG";

            default:
                    return String.Empty;
            }
        }

        /// <summary>
        /// Null and any number that is not a defined member both return the enum value 0. A caller
        /// therefore cannot tell a missing value from a stored 0: GetValue(null), GetValue of an
        /// undefined number and GetValue(0) all give the same result.
        /// </summary>
        public static EditionTypeEnum GetValue(short? value)
        {
            if (value != null)
            {
                // IsDefined is checked first because Enum.ToObject accepts any number and would
                // otherwise return a value that matches no member.
                if (Enum.IsDefined(typeof(EditionTypeEnum), System.Convert.ToInt16(value)))
                {
                    return (EditionTypeEnum) Enum.ToObject(typeof(EditionTypeEnum), (short) value);
                }
            }

            return (EditionTypeEnum)Enum.ToObject(typeof(EditionTypeEnum), 0);
        }


        /// <summary>
        /// Builds one entry: the member's value is cast to short and stored in the int id, and the
        /// label comes from GetLibelle, so it is empty for members without a case.
        /// </summary>
        private static EditionType CreateRapportType(EditionTypeEnum IdRapportType)
        {
            EditionType pRapportType = new EditionType();
            pRapportType.id = (short)IdRapportType;
            pRapportType.Libelle = GetLibelle(IdRapportType);

            return pRapportType;
        }

        /// <summary>
        /// Shared field; the Get methods below build each list in a local and do not write it.
        /// </summary>
        private static EditionTypeList m_RapportTypes;

        /// <summary>
        /// The Add calls fix the order callers receive, with PlanningGraphique first. A new list is
        /// returned on each call, so callers may change it without affecting later calls.
        /// </summary>
        public static EditionTypeList GetRapportTypes()
        {
            EditionTypeList m_RapportTypes = new EditionTypeList();
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.PlanningGraphique));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.ListeDesLocations));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.ListeDesLocationAvecDetailClient));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.ListeDesLivraisons));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.StatFrequenceLocation));
                m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.ListeEmplacementItem));

            return m_RapportTypes;
        }

        /// <summary>
        /// Invoice models v1 to v4 in that order; GetModelesAvoirs and GetModelesDevis follow the
        /// same pattern with their own members.
        /// </summary>
        public static EditionTypeList GetModelesFactures()
        {
            EditionTypeList m_RapportTypes = new EditionTypeList();

            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Facture2018_v1));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Facture2018_v2));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Facture2018_v3));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Facture2018_v4));

            return m_RapportTypes;
        }

        public static EditionTypeList GetModelesAvoirs()
        {
            EditionTypeList m_RapportTypes = new EditionTypeList();

            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Avoir2018_v1));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Avoir2018_v2));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Avoir2018_v3));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Avoir2018_v4));

            return m_RapportTypes;
        }

        public static EditionTypeList GetModelesDevis()
        {
            EditionTypeList m_RapportTypes = new EditionTypeList();

            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Devis2018_v1));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Devis2018_v2));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Devis2018_v3));
            m_RapportTypes.Add(CreateRapportType(EditionTypeEnum.Devis2018_v4));

            return m_RapportTypes;
        }

    }

	/// <summary>
	/// List of EditionType entries; the second constructor copies the given sequence into the new
	/// list.
	/// </summary>
	public class EditionTypeList : List<EditionType>
	{
		public EditionTypeList() {}
		public EditionTypeList(IEnumerable<EditionType> collection): base(collection) { }

		/// <summary>
		/// List.Find returns the first entry whose id equals the argument, or null when none
		/// matches, so callers must check for null. Later entries with the same id are never
		/// returned.
		/// </summary>
		public EditionType GetById(int id)
		{
			return this.Find(it => it.id == id);
		}
	}

    
}
