/*
 * Customer entity holding identity and labels, a type code, company identifiers, a website, a
 * software-user flag, two discount percentages and an address. Most properties store and return
 * their field unchanged. The exceptions are LibelleTypeClient, which derives its text from
 * TypeClient through ClientTypeEnumTools, and ToString, which picks between the two labels.
 */
using System;
using System.Diagnostics;
using System.Net.Mail;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    public class Client
    {
        #region Attributes
        /// <summary>
        /// Backing fields are hidden from the debugger so each value appears once, through its
        /// property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_id;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleCbo;

        /// <summary>
        /// Kept as a raw Int16, so any number can be stored here, including ones ClientTypeEnum
        /// does not define.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_TypeClient;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleTypeClient;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SIRET;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SIREN;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SiteWeb;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstUtilisatriceDuLogiciel;

        /// <summary>
        /// Both percentages are stored exactly as given; nothing in this class checks their range
        /// or applies them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReductionLocation;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReductionLivraison;

        /// <summary>
        /// Created along with the instance, so Adresse is non-null on a new Client until something
        /// assigns null to it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Adresse m_Adresse = new Adresse();

        #endregion



        #region Constructors & Destructor

        public Client()
        {
        }


        #endregion



        #region Publics properties for attributes

        public int idClient {
            get { return m_id; }
            set { m_id = value; }
        }

        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        public string LibelleCbo {
            get { return m_LibelleCbo; }
            set { m_LibelleCbo = value; }
        }

        public Int16 TypeClient {
            get { return m_TypeClient; }
            set { m_TypeClient = value; }
        }
        /// <summary>
        /// Reading casts TypeClient to ClientTypeEnum and asks GetLibelle for its text. A
        /// particulier code gives "Particulier", and an undefined code such as 9 gives an empty
        /// string.
        /// </summary>
        public string LibelleTypeClient {
            get { return ClientTypeEnumTools.GetLibelle((ClientTypeEnum)m_TypeClient); }
            set { m_LibelleTypeClient = value; }
        }

        public string Remarque {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }

        public string SIRET {
            get { return m_SIRET; }
            set { m_SIRET = value; }
        }

        public string SIREN {
            get { return m_SIREN; }
            set { m_SIREN = value; }
        }

        public string SiteWeb {
            get { return m_SiteWeb; }
            set { m_SiteWeb = value; }
        }

        public bool EstUtilisatriceDuLogiciel {
            get { return m_EstUtilisatriceDuLogiciel; }
            set { m_EstUtilisatriceDuLogiciel = value; }
        }

        public decimal PourcentageReductionLocation {
            get { return m_PourcentageReductionLocation; }
            set { m_PourcentageReductionLocation = value; }
        }

        public decimal PourcentageReductionLivraison {
            get { return m_PourcentageReductionLivraison; }
            set { m_PourcentageReductionLivraison = value; }
        }

        public Adresse Adresse {
            get { return m_Adresse; }
            set { m_Adresse = value; }
        }

        #endregion

        /// <summary>
        /// Prefers LibelleCbo whenever it is not null, even when it is empty, and otherwise falls
        /// back to Libelle. For example, LibelleCbo "" with Libelle "X" gives "", LibelleCbo null
        /// gives "X", and both null gives null.
        /// </summary>
        public override string ToString()
        {
            if (m_LibelleCbo != null) {
                return m_LibelleCbo;
            }
            return m_Libelle;
        }

    }
}
