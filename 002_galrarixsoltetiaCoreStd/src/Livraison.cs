/*
 * Describes a delivery as an Evenement subclass: ids, a postal address, a contact, tariff and
 * vehicle references, GPS coordinates kept as text, and the lists of items, accessories and link
 * records to deliver. Every property is a plain field wrapper with no validation, so ints start at
 * 0 and strings and lists start null until something assigns them. LivraisonList.GetById finds
 * deliveries by IdEvt, which makes that field the lookup key in a list of deliveries.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Objet métier :
    /// <para> Représente la livraison des items liés à un événement.</para>
    /// </summary>
    public class Livraison : Evenement
    {
        /// <summary>
        /// Méthode de clonage.
        /// </summary>
        public object CloneThisLivraison()
        {
            // MemberwiseClone makes a shallow copy that includes the inherited Evenement fields.
            // Value fields are copied, but the clone and the original share the same ItemList,
            // AccessoireList and LienItemAccessoireChantierEventEtapeList instances, so adding to
            // a list on one shows up on the other. The result is typed object and must be cast
            // back to Livraison.
            return MemberwiseClone();
        }

        /// <summary>
        /// idKey is kept apart from IdEvt; nothing in this class assigns either one from the other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_idKey;

        public int idKey
        {
            get
            {
                return m_idKey;
            }

            set
            {
                m_idKey = value;
            }
        }

        /// <summary>
        /// IdEvt is the key LivraisonList.GetById matches on. This class does not tie it to the
        /// inherited IdEvenement that EvenementList.GetEvenementtById searches, so the two values
        /// can differ.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvt;

        public int IdEvt
        {
            get
            {
                return m_IdEvt;
            }

            set
            {
                m_IdEvt = value;
            }
        }

        /// <summary>
        /// The address, postal code and city are free strings with no format check.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_AdresseLivraison;

        public string AdresseLivraison
        {
            get
            {
                return m_AdresseLivraison;
            }

            set
            {
                m_AdresseLivraison = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CPLivraison;

        public string CPLivraison
        {
            get
            {
                return m_CPLivraison;
            }

            set
            {
                m_CPLivraison = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_VilleLivraison;

        public string VilleLivraison
        {
            get
            {
                return m_VilleLivraison;
            }

            set
            {
                m_VilleLivraison = value;
            }
        }

        /// <summary>
        /// The field m_IdPaysLivrasion backs IdPaysLivraison, an Int16 id that reads 0 when unset.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_IdPaysLivrasion;

        public System.Int16 IdPaysLivraison
        {
            get
            {
                return m_IdPaysLivrasion;
            }

            set
            {
                m_IdPaysLivrasion = value;
            }
        }

        /// <summary>
        /// ContactCivilite holds a numeric Int16 code, not text; no mapping to a label is done
        /// here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_ContactCivilite;

        public System.Int16 ContactCivilite
        {
            get
            {
                return m_ContactCivilite;
            }

            set
            {
                m_ContactCivilite = value;
            }
        }

        /// <summary>
        /// Each contact field is an independent string; nothing requires a name, phone number or
        /// mail address to be present.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactNom;

        public string ContactNom
        {
            get
            {
                return m_ContactNom;
            }

            set
            {
                m_ContactNom = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactPrenom;

        public string ContactPrenom
        {
            get
            {
                return m_ContactPrenom;
            }

            set
            {
                m_ContactPrenom = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactTel1;

        public string ContactTel1
        {
            get
            {
                return m_ContactTel1;
            }

            set
            {
                m_ContactTel1 = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactTel2;

        public string ContactTel2
        {
            get
            {
                return m_ContactTel2;
            }

            set
            {
                m_ContactTel2 = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactFax;

        public string ContactFax
        {
            get
            {
                return m_ContactFax;
            }

            set
            {
                m_ContactFax = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactMail1;

        public string ContactMail1
        {
            get
            {
                return m_ContactMail1;
            }

            set
            {
                m_ContactMail1 = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactMail2;

        public string ContactMail2
        {
            get
            {
                return m_ContactMail2;
            }

            set
            {
                m_ContactMail2 = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ContactRemarque;

        public string ContactRemarque
        {
            get
            {
                return m_ContactRemarque;
            }

            set
            {
                m_ContactRemarque = value;
            }
        }

        /// <summary>
        /// IdTarification is a bare int reference that reads 0 until it is set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTarification;

        public int IdTarification
        {
            get
            {
                return m_IdTarification;
            }

            set
            {
                m_IdTarification = value;
            }
        }

        /// <summary>
        /// Remarque is a free-text note kept separate from ContactRemarque.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;

        public string Remarque
        {
            get
            {
                return m_Remarque;
            }

            set
            {
                m_Remarque = value;
            }
        }

        /// <summary>
        /// IdVehiculeLivraison is stored as given; this class does not load or check the vehicle it
        /// refers to.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdVehiculeLivraison;

        public int IdVehiculeLivraison
        {
            get
            {
                return m_IdVehiculeLivraison;
            }

            set
            {
                m_IdVehiculeLivraison = value;
            }
        }

        /// <summary>
        /// The item list is only a reference. The getter returns null until a list is assigned, so
        /// callers must check for null before iterating or adding.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_lstItemALivrer;

        /// <summary>
        /// Liste de matériels à livrer.
        /// </summary>
        public ItemList lstItemALivrer
        {
            get
            {
                return m_lstItemALivrer;
            }

            set
            {
                m_lstItemALivrer = value;
            }
        }

        /// <summary>
        /// Accessories to deliver are held in their own AccessoireList, separate from the item
        /// list, and this list is also null until assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AccessoireList m_ListAccessoireALivrer;
        /// <summary>
        /// Liste d'accessoires à livrer.
        /// </summary>
        public AccessoireList LstAccessoireALivrer
        {
            get
            {
                return m_ListAccessoireALivrer;
            }
            set
            {
                m_ListAccessoireALivrer = value;
            }
        }

        /// <summary>
        /// The recipient client is stored only as an int id, not as an object.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdClientALivrer;
        /// <summary>
        /// Identifiant du client destinataire.
        /// </summary>
        public int IdClientALivrer
        {
            get
            {
                return m_IdClientALivrer;
            }
            set
            {
                m_IdClientALivrer = value;
            }
        }

        /// <summary>
        /// The backing field m_LstLientItemAccessoireALivrer is spelled differently from the
        /// property LstLienItemAccessoireALivrer. Like the other lists, this list of link records
        /// is null until assigned and is shared with any clone.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LienItemAccessoireChantierEventEtapeList m_LstLientItemAccessoireALivrer;
        /// <summary>
        /// liste d'objet de type <see cref="LienItemAccessoireChantierEventEtape">LienItemAccessoireChantierEventEtape</see>
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList LstLienItemAccessoireALivrer
        {
            get
            {
                return m_LstLientItemAccessoireALivrer;
            }
            set
            {
                m_LstLientItemAccessoireALivrer = value;
            }
        }

        /// <summary>
        /// Latitude and longitude are stored as strings and are not parsed here, so any number
        /// format, or an empty value, passes through unchanged.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LatitudeLivraison;
        public string LatitudeLivraison
        {
            get
            {
                return m_LatitudeLivraison;
            }
            set
            {
                m_LatitudeLivraison = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LongitudeLivraison;
        public string LongitudeLivraison
        {
            get
            {
                return m_LongitudeLivraison;
            }
            set
            {
                m_LongitudeLivraison = value;
            }
        }
    }
}
