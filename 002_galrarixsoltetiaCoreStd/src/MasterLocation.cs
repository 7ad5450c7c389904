/*
 * Holds a rental record that groups linked rental lines and travel steps under one IdMasterLoc,
 * together with the settings whose names start with ContratLoc_. Most of those settings start with
 * defaults: French heading texts, the construction time as the date, and enum values stored as
 * Int16. A new instance therefore has usable values before any of them is assigned.
 * CloneThisLocation makes a shallow copy. MasterLocationList offers a linear lookup by identifier
 * that yields null when nothing matches.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class MasterLocation
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdMasterLoc;
        public int IdMasterLoc
        {
            get { return m_IdMasterLoc; }
            set { m_IdMasterLoc = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTarification2018Globale;
        public int IdTarification2018Globale
        {
            get { return m_IdTarification2018Globale; }
            set { m_IdTarification2018Globale = value; }
        }

        /// <summary>
        /// Created empty with each instance, so callers can add lines without a null check. The
        /// setter still accepts any list, null included, and replaces the reference.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LocationList m_ListeLocationLiee = new LocationList();
        public LocationList ListeLocationLiee
        {
            get { return m_ListeLocationLiee; }
            set { m_ListeLocationLiee = value; }
        }

        /// <summary>
        /// Each TravelEtape carries its own IdMasterLoc, and nothing in this class keeps those
        /// values equal to this instance's IdMasterLoc when steps are added.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private TravelEtapeList m_LstTravelEtapes = new TravelEtapeList();
        public TravelEtapeList LstTravelEtapes
        {
            get { return m_LstTravelEtapes; }
            set { m_LstTravelEtapes = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_Titre = "Contrat Location";
        public string ContratLoc_Titre
        {
            get { return m_ContratLoc_Titre; }
            set { m_ContratLoc_Titre = value; }
        }

        /// <summary>
        /// Set from DateTime.Now, in local time, when the object is constructed. An instance built
        /// earlier keeps its creation moment until this property is assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_ContratLoc_Date = DateTime.Now;
        public DateTime ContratLoc_Date
        {
            get { return m_ContratLoc_Date; }
            set { m_ContratLoc_Date = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_CoordonneesAgence = string.Empty;
        public string ContratLoc_CoordonneesAgence
        {
            get { return m_ContratLoc_CoordonneesAgence; }
            set { m_ContratLoc_CoordonneesAgence = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_CoordonneesClient = string.Empty;
        public string ContratLoc_CoordonneesClient
        {
            get { return m_ContratLoc_CoordonneesClient; }
            set { m_ContratLoc_CoordonneesClient = value; }
        }

        /// <summary>
        /// Defaults to 0 and is stored as given, with no check against any agency record.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_ContratLoc_IdAgence = 0;
        public int ContratLoc_IdAgence
        {
            get { return m_ContratLoc_IdAgence; }
            set { m_ContratLoc_IdAgence = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ContratLoc_AfficherTarif = true;
        public bool ContratLoc_AfficherTarif
        {
            get { return m_ContratLoc_AfficherTarif; }
            set { m_ContratLoc_AfficherTarif = value; }
        }

        /// <summary>
        /// Holds the enum member's Int16 number rather than the enum type. Code assigning it must
        /// cast, and any Int16 is accepted even if no enum member has that value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_ContratLoc_ModeNumerotation = (Int16)ModeNumerotationContratEnum.Auto;
        public Int16 ContratLoc_ModeNumerotation
        {
            get { return m_ContratLoc_ModeNumerotation; }
            set { m_ContratLoc_ModeNumerotation = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_Numero = string.Empty;
        public string ContratLoc_Numero
        {
            get { return m_ContratLoc_Numero; }
            set { m_ContratLoc_Numero = value; }
        }

        /// <summary>
        /// Stored as the Int16 number of an EnumTypeTotalTarification member, with the same casting
        /// rule as the numbering mode above.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_ContratLoc_TypeLoyerLLD = (Int16)EnumTypeTotalTarification.LLD_1erLoyer;
        public Int16 ContratLoc_TypeLoyerLLD
        {
            get { return m_ContratLoc_TypeLoyerLLD; }
            set { m_ContratLoc_TypeLoyerLLD = value; }
        }

        /// <summary>
        /// Default footer headings. The third and fourth share the same text but are separate
        /// fields, so changing one leaves the other as it was.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_PiedTitre1 = "Aller";
        public string ContratLoc_PiedTitre1
        {
            get { return m_ContratLoc_PiedTitre1; }
            set { m_ContratLoc_PiedTitre1 = value; }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_PiedTitre2 = "Retour";
        public string ContratLoc_PiedTitre2
        {
            get { return m_ContratLoc_PiedTitre2; }
            set { m_ContratLoc_PiedTitre2 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_PiedTitre3 = "Signature et observations";
        public string ContratLoc_PiedTitre3
        {
            get { return m_ContratLoc_PiedTitre3; }
            set { m_ContratLoc_PiedTitre3 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_PiedTitre4 = "Signature et observations";
        public string ContratLoc_PiedTitre4
        {
            get { return m_ContratLoc_PiedTitre4; }
            set { m_ContratLoc_PiedTitre4 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContratLoc_Remarque = string.Empty;
        public string ContratLoc_Remarque
        {
            get { return m_ContratLoc_Remarque; }
            set { m_ContratLoc_Remarque = value; }
        }

        /// <summary>
        /// These boolean options default to false, while AfficherTarif and AfficherPageCG default
        /// to true, so a new instance shows tariffs and the CG page unless told otherwise.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ContratLoc_RegroupeLignesLivraison = false;
        public bool ContratLoc_RegroupeLignesLivraison
        {
            get { return m_ContratLoc_RegroupeLignesLivraison; }
            set { m_ContratLoc_RegroupeLignesLivraison = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ContratLoc_ForcerQtyJourLoc1 = false;
        public bool ContratLoc_ForcerQtyJourLoc1
        {
            get { return m_ContratLoc_ForcerQtyJourLoc1; }
            set { m_ContratLoc_ForcerQtyJourLoc1 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ContratLoc_AfficherPageCG = true;
        public bool ContratLoc_AfficherPageCG
        {
            get { return m_ContratLoc_AfficherPageCG; }
            set { m_ContratLoc_AfficherPageCG = value; }
        }

        /// <summary>
        /// Clone ce MasterLocation
        /// </summary>
        /// <returns></returns>
        public object CloneThisLocation()
        {
            // MemberwiseClone copies each field once: numbers, dates, flags and string references
            // are duplicated, but ListeLocationLiee and LstTravelEtapes still point to the same
            // lists. Adding a step to the clone therefore also adds it to the original. The result
            // is typed as object, so callers cast it back to MasterLocation.
            return MemberwiseClone();
        }
    }

    /// <summary>
    /// Collection of MasterLocation
    /// </summary>
    public class MasterLocationList : List<MasterLocation>
    {
        /// <summary>
        /// Construction par défaut
        /// </summary>
        public MasterLocationList()
            : base()
        {
        }

        /// <summary>
        /// Permet d'initialiser la collection avec une enumeration de MasterLocation
        /// </summary>
        /// <param name="collection">Collection de MasterLocation a inserer</param>
        public MasterLocationList(IEnumerable<MasterLocation> collection)
            : base(collection)
        {
        }

        /// <summary>
        /// Scans the entries in order and returns the first whose IdMasterLoc equals _id, or null
        /// if none does. The cost grows with the length of the list.
        /// </summary>
        public MasterLocation GetEvenementtById(int _id)
        {
            foreach (var v in this)
            {
                if (v.IdMasterLoc==_id)
                {
                    return v;
                }
            }
            return null;
        }
    }
}
