/*
 * Event record with start and end dates, client, chantier and agency ids, a background colour,
 * popup text, display flags and two lists of linked ids. Alarme derives from it. Properties marked
 * with JsonProperty serialize through Newtonsoft.Json under the short names given; for example,
 * IdClientAFacturer becomes "idClient" and IdTypeEvenement becomes "idType". Properties without
 * the attribute keep their C# names under the serializer's defaults.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    public class Evenement
    {
        #region Attributes
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvenement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_IdTypeEvenement;

        /// <summary>
        /// Both dates start at DateTime.MinValue, and nothing here checks that DateFin comes after
        /// DateDebut.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateDebut;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateFin;

        /// <summary>
        /// Integer ids default to 0 until they are assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_IdClientAFacturer;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CouleurFond;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_IdChantier;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_IdAgenceDepart;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_IdAgenceRetour;


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_PopupInfo;

        /// <summary>
        /// Both counters start at 0 and are plain storage; the explicit initializers equal the
        /// Int32 default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_NumLigneDoublon=0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32 m_NumLigneDoublonInCal1 = 0;

        /// <summary>
        /// These two flags lack the DebuggerBrowsable attribute, so unlike the other fields they
        /// appear in the debugger next to their properties.
        /// </summary>
        private bool m_BloquerAffichageEvtSurRapport = false;

        private bool m_BloquerAffichageAccessoireSurRapport = false;

        /// <summary>
        /// Both id lists are created with the instance, so they are empty rather than null on a new
        /// Evenement. A JSON null assigned through the setter replaces them with null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Int32> m_ListIdItemsLier = new List<Int32>();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Int32> m_ListIdAccessoiresLier = new List<Int32>();

        #endregion

       

        #region Constructors & Destructor

        public Evenement()
        {
        }


        #endregion
        #region Publics properties for attributes

        [JsonProperty(PropertyName = "idEvenement")]
        public Int32 IdEvenement {
            get { return m_IdEvenement; }
            set { m_IdEvenement = value; }
        }

        [JsonProperty(PropertyName = "libelle")]
        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        [JsonProperty(PropertyName = "idType")]
        public Int16 IdTypeEvenement {
            get { return m_IdTypeEvenement; }
            set { m_IdTypeEvenement = value; }
        }

        [JsonProperty(PropertyName = "dateDebut")]
        public DateTime DateDebut {
            get { return m_DateDebut; }
            set { m_DateDebut = value; }
        }

        [JsonProperty(PropertyName = "dateFin")]
        public DateTime DateFin {
            get { return m_DateFin; }
            set { m_DateFin = value; }
        }

        [JsonProperty(PropertyName = "idClient")]
        public Int32 IdClientAFacturer {
            get { return m_IdClientAFacturer; }
            set { m_IdClientAFacturer = value; }
        }

        [JsonProperty(PropertyName = "couleurFond")]
        public string CouleurFond {
            get { return m_CouleurFond; }
            set { m_CouleurFond = value; }
        }

        [JsonProperty(PropertyName = "idChantier")]
        public Int32 IdChantier {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }

        [JsonProperty(PropertyName = "idAgenceDepart")]
        public Int32 IdAgenceDepart {
            get { return m_IdAgenceDepart; }
            set { m_IdAgenceDepart = value; }
        }

        [JsonProperty(PropertyName = "idAgenceRetour")]
        public Int32 IdAgenceRetour {
            get { return m_IdAgenceRetour; }
            set { m_IdAgenceRetour = value; }
        }

        [JsonProperty(PropertyName = "popupInfo")]
        public string PopupInfo {
            get { return m_PopupInfo; }
            set { m_PopupInfo = value; }
        }

        public Int32 NumLigneDoublon
        {
            get { return m_NumLigneDoublon; }
            set { m_NumLigneDoublon = value; }
        }

        public Int32 NumLigneDoublonInCal1
        {
            get { return m_NumLigneDoublonInCal1; }
            set { m_NumLigneDoublonInCal1 = value; }
        }

        public bool BloquerAffichageEvtSurRapport
        {
            get { return m_BloquerAffichageEvtSurRapport; }
            set { m_BloquerAffichageEvtSurRapport = value; }
        }

        public bool BloquerAffichageAccessoireSurRapport
        {
            get { return m_BloquerAffichageAccessoireSurRapport; }
            set { m_BloquerAffichageAccessoireSurRapport = value; }
        }


        /// <summary>
        /// The setter stores the given reference, so the list is shared with whoever passed it, and
        /// later changes on either side are seen by both.
        /// </summary>
        [JsonProperty(PropertyName = "idItems")]
        public List<Int32>  ListIdItemsLier {
            get { return m_ListIdItemsLier; }
            set { m_ListIdItemsLier = value; }
        }

        [JsonProperty(PropertyName = "idAccessoires")]
        public List<Int32> ListIdAccessoiresLier {
            get { return m_ListIdAccessoiresLier; }
            set { m_ListIdAccessoiresLier = value; }
        }

        #endregion

    }
}
