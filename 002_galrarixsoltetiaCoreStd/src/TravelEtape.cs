/*
 * Describes one travel step tied to a rental record through IdMasterLoc. A step records its type,
 * start and end geopoint identifiers, distance, optional dates and a remark, plus the items,
 * accessories, vehicles and drivers assigned to it. Tariff amounts come in HT and TTC pairs stored
 * as plain values. This class computes nothing, so keeping each pair consistent with TauxTva, the
 * return coefficient and the reduction percentage is up to the code that fills them. The
 * identifier and name lists are created once per instance and exposed without setters, so callers
 * fill them in place.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class TravelEtape
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEtape;
        public int IdEtape
        {
            get { return m_IdEtape; }
            set { m_IdEtape = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdMasterLoc;
        public int IdMasterLoc
        {
            get { return m_IdMasterLoc; }
            set { m_IdMasterLoc = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdTypeEtape;
        public short IdTypeEtape
        {
            get { return m_IdTypeEtape; }
            set { m_IdTypeEtape = value; }
        }

        /// <summary>
        /// Unlike the other lists in this class, this one has no initializer, so it stays null
        /// until assigned. Readers need a null check.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LienItemAccessoireChantierEventEtapeList m_LstItemAccessoireChantierALivrer;
        public LienItemAccessoireChantierEventEtapeList LstItemAccessoireChantierALivrer
        {
            get { return m_LstItemAccessoireChantierALivrer; }
            set { m_LstItemAccessoireChantierALivrer = value; }
        }

        /// <summary>
        /// Readonly with only a getter: the list reference cannot be replaced, but any caller
        /// holding the step can add or remove entries. Each new TravelEtape gets its own empty
        /// list.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<int> m_ListIdItemALivrer = new List<int>();
        public List<int> ListIdItemALivrer
        {
            get { return m_ListIdItemALivrer; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<int> m_ListIdAccALivrer = new List<int>();
        public List<int> ListIdAccALivrer
        {
            get { return m_ListIdAccALivrer; }
        }

        /// <summary>
        /// Vehicle names and identifiers are kept in separate lists, and nothing ties their
        /// positions together. Code that treats ListVehicules[i] and ListIdVehicules[i] as the same
        /// vehicle must keep both lists in the same order itself.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<string> m_ListVehicules = new List<string>();
        public List<string> ListVehicules
        {
            get { return m_ListVehicules; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<int> m_ListIdVehicules = new List<int>();
        public List<int> ListIdVehicules
        {
            get { return m_ListIdVehicules; }
        }

        /// <summary>
        /// Same arrangement for drivers: the names here and ListIdChauffeur are filled
        /// independently.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<string> m_ListChauffeurs = new List<string>();
        public List<string> ListChauffeurs
        {
            get { return m_ListChauffeurs; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private readonly List<int> m_ListIdChauffeur = new List<int>();
        public List<int> ListIdChauffeur
        {
            get { return m_ListIdChauffeur; }
        }

        /// <summary>
        /// Plain int identifiers, 0 until assigned, because they are not nullable.
        /// GeopointList.GetById can resolve one to a Geopoint and returns null if it is absent.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdGeopointDepart;
        public int IdGeopointDepart
        {
            get { return m_IdGeopointDepart; }
            set { m_IdGeopointDepart = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdGeopointArrivee;
        public int IdGeopointArrivee
        {
            get { return m_IdGeopointArrivee; }
            set { m_IdGeopointArrivee = value; }
        }

        /// <summary>
        /// Both distance values default to 0 and are stored as given. Nothing here derives them
        /// from the start and end points.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_DistanceMetre;
        public decimal DistanceMetre
        {
            get { return m_DistanceMetre; }
            set { m_DistanceMetre = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_DistanceHeure;
        public decimal DistanceHeure
        {
            get { return m_DistanceHeure; }
            set { m_DistanceHeure = value; }
        }

        /// <summary>
        /// The fixed, first-item, following-item, driver and vehicle amounts are each kept as an
        /// independent HT and TTC pair. Setting the HT value never updates the matching TTC value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifFixe_HT;
        public decimal TarifFixe_HT
        {
            get { return m_TarifFixe_HT; }
            set { m_TarifFixe_HT = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifFixe_TTC;
        public decimal TarifFixe_TTC
        {
            get { return m_TarifFixe_TTC; }
            set { m_TarifFixe_TTC = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifFirstItem_HT;
        public decimal TarifFirstItem_HT
        {
            get { return m_TarifFirstItem_HT; }
            set { m_TarifFirstItem_HT = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifFirstItem_TTC;
        public decimal TarifFirstItem_TTC
        {
            get { return m_TarifFirstItem_TTC; }
            set { m_TarifFirstItem_TTC = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifItemSuivant_HT;
        public decimal TarifItemSuivant_HT
        {
            get { return m_TarifItemSuivant_HT; }
            set { m_TarifItemSuivant_HT = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifItemSuivant_TTC;
        public decimal TarifItemSuivant_TTC
        {
            get { return m_TarifItemSuivant_TTC; }
            set { m_TarifItemSuivant_TTC = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifChauffeurs_HT;
        public decimal TarifChauffeurs_HT
        {
            get { return m_TarifChauffeurs_HT; }
            set { m_TarifChauffeurs_HT = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifChauffeurs_TTC;
        public decimal TarifChauffeurs_TTC
        {
            get { return m_TarifChauffeurs_TTC; }
            set { m_TarifChauffeurs_TTC = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifVehiculesLivr_HT;
        public decimal TarifVehiculesLivr_HT
        {
            get { return m_TarifVehiculesLivr_HT; }
            set { m_TarifVehiculesLivr_HT = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TarifVehiculesLivr_TTC;
        public decimal TarifVehiculesLivr_TTC
        {
            get { return m_TarifVehiculesLivr_TTC; }
            set { m_TarifVehiculesLivr_TTC = value; }
        }

        /// <summary>
        /// Defaults to 1, so multiplying an amount by it leaves the amount unchanged until a caller
        /// sets another value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_CoefficiantTrajetRetour = 1;
        public decimal CoefficiantTrajetRetour
        {
            get { return m_CoefficiantTrajetRetour; }
            set { m_CoefficiantTrajetRetour = value; }
        }

        /// <summary>
        /// Defaults to 20. Changing it does not recompute any TTC field of this step.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxTva = 20;
        public decimal TauxTva
        {
            get { return m_TauxTva; }
            set { m_TauxTva = value; }
        }

        /// <summary>
        /// Defaults to 0, so no reduction applies unless one is set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction = 0;
        public decimal PourcentageReduction
        {
            get { return m_PourcentageReduction; }
            set { m_PourcentageReduction = value; }
        }
        
        /// <summary>
        /// Nullable so a step can exist without scheduled dates. Null means not set, not
        /// DateTime.MinValue.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateDepart;
        public DateTime? DateDepart
        {
            get { return m_DateDepart; }
            set { m_DateDepart = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateArrivee;
        public DateTime? DateArrivee
        {
            get { return m_DateArrivee; }
            set { m_DateArrivee = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;
        public string Remarque
        {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }

        /// <summary>
        /// Kept separate from Remarque, so a remark can be stored without being printed. Defaults
        /// to false.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PrintRemarque;
        public bool PrintRemarque
        {
            get { return m_PrintRemarque; }
            set { m_PrintRemarque = value; }
        }
    }
}
