/*
 * Describes a rental as an Evenement subclass: its own ids, a master rental id, and int references
 * named IdTarification, IdCaution, IdDepotGarantie, IdArrhes and IdAcompte. It also holds a
 * remark, a closed flag, and the lists of items, accessories and link records being rented. The
 * properties only store values, and LocationList.GetByIdEvt looks rentals up by IdEvt.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Objet métier :
    /// <para> Représente la location des items liés à un événement.</para>
    /// </summary>
    public class Location : Evenement
    {
        /// <summary>
        /// Méthode de clonage.
        /// </summary>
        public object CloneThisLocation()
        {
            // MemberwiseClone makes a shallow copy. The ints, the remark string and the
            // EstCloturee flag are copied, but the three lists stay shared between original and
            // clone, so editing a list through the clone changes the original's contents too.
            // Callers cast the returned object back to Location.
            return MemberwiseClone();
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdKey;

        public int IdKey
        {
            get
            {
                return m_IdKey;
            }

            set
            {
                m_IdKey = value;
            }
        }

        /// <summary>
        /// IdEvt is the key LocationList.GetByIdEvt matches on. This class does not keep it in sync
        /// with IdKey or with the inherited IdEvenement.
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
        /// IdMasterLocation is stored as given; nothing here checks it against IdKey or IdEvt, and
        /// it reads 0 when unset.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdMasterLocation;

        public int IdMasterLocation
        {
            get
            {
                return m_IdMasterLocation;
            }

            set
            {
                m_IdMasterLocation = value;
            }
        }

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
        /// IdCaution, IdDepotGarantie, IdArrhes and IdAcompte are independent ints that default to
        /// 0, and nothing here keeps them consistent with each other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdCaution;

        public int IdCaution
        {
            get
            {
                return m_IdCaution;
            }

            set
            {
                m_IdCaution = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdDepotGarantie;

        public int IdDepotGarantie
        {
            get
            {
                return m_IdDepotGarantie;
            }

            set
            {
                m_IdDepotGarantie = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdArrhes;

        public int IdArrhes
        {
            get
            {
                return m_IdArrhes;
            }

            set
            {
                m_IdArrhes = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdAcompte;

        public int IdAcompte
        {
            get
            {
                return m_IdAcompte;
            }

            set
            {
                m_IdAcompte = value;
            }
        }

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
        /// Mémorise si l'objet à déjà été cloturé.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstCloturee = false;
        /// <summary>
        /// The setter accepts any change, including going back from true to false. Once the rental
        /// is closed, no other property is blocked.
        /// </summary>
        public bool EstCloturee
        {
            get { return m_EstCloturee; }
            set { m_EstCloturee = value; }
        }

        /// <summary>
        /// This list is null until assigned. The getter returns the stored list itself, so callers
        /// who add to it change this rental's list directly.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LienItemAccessoireChantierEventEtapeList m_LstItemAccessoireChantierLouer;

        /// <summary>
        /// liste d'objet de type <see cref="LienItemAccessoireChantierEventEtape">LienItemAccessoireChantierEventEtape</see>
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList LstItemAccessoireChantierLouer
        {
            get
            {
                return m_LstItemAccessoireChantierLouer;
            }
            set
            {
                m_LstItemAccessoireChantierLouer = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_LstItemLouer;

        /// <summary>
        /// Liste de matériels à louer.
        /// </summary>
        public ItemList LstItemLouer
        {
            get
            {
                return m_LstItemLouer;
            }

            set
            {
                m_LstItemLouer = value;
            }
        }

        /// <summary>
        /// Items and accessories to rent are held in two separate lists, each null until a list is
        /// set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AccessoireList m_ListAccessoireLouer;
        /// <summary>
        /// Liste d'accessoires à Louer.
        /// </summary>
        public AccessoireList LstAccessoireLouer
        {
            get
            {
                return m_ListAccessoireLouer;
            }
            set
            {
                m_ListAccessoireLouer = value;
            }
        }
    }
}
