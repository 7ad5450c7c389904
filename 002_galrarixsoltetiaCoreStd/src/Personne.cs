/*
 * Person record built on Item. It holds identity, address, type and function ids, a base tariff
 * and a long set of boolean qualification flags. Every member is a plain backing field behind a
 * getter and setter, with no validation and no derived values, so the object is filled and read
 * field by field. The type and function ids are stored as shorts. PersonneList finds a person
 * through idKey.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class Personne : Item
    {
        #region Members
        /// <summary>
        /// idKey starts at 0, so a person whose key was never assigned is the one
        /// PersonneList.GetByIdTem returns for id 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_idKey = (int)0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Reference;
        /// <summary>
        /// The address is created along with the person, so AdressePersonne is non-null unless a
        /// caller assigns null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Adresse m_AdressePersonne = new Adresse();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Remarque;
        /// <summary>
        /// Type and function ids default to 0 and are not checked against any list here; any short
        /// value is accepted.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdTypePersonne = (short)0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdFonctionPersonne = (short)0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Nom;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Prenom;
        /// <summary>
        /// DateNaissance has no initializer, so an unset birth date reads as DateTime.MinValue;
        /// code that computes an age or displays the date has to treat that value as missing.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateNaissance;
        /// <summary>
        /// Created eagerly like the address, so TarifBaseItem is non-null by default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private TarifsBaseItem m_TarifBaseItem = new TarifsBaseItem();

        /// <summary>
        /// All flags from here on default to false and are independent: setting one never sets or
        /// clears another, and the class enforces no combination between them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_A_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_B_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_C_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_D_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_E_OK = false;
        /// <summary>
        /// The numbered CACES flags are six separate booleans, one per number, not a single level
        /// value; a person can hold any mix of them, and each must be set on its own.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES1_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES2_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES3_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES4_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES5_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_CACES6_OK = false;
        /// <summary>
        /// The three aviation flags are separate booleans, so holding one says nothing here about
        /// the others.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_Avion_PPL_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_Avion_CPL_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_Permis_Avion_ATPL_OK = false;
        /// <summary>
        /// The five boat flags follow the same pattern: each is stored alone, with no link between
        /// them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PermisBateau_CarteMer_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PermisBateau_Cotier_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PermisBateau_Hauturier_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PermisBateau_Fluvial_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_PermisBateau_Peniche_OK = false;
        /// <summary>
        /// These two flags are also independent of each other and of every other flag.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_BAFA_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_BAFD_OK = false;
        /// <summary>
        /// The study-level flags are separate booleans, so a person can have NivBAC5_OK true while
        /// NivBAC_OK stays false unless the caller sets both; any "highest level" has to be worked
        /// out by reading them all.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivCollege_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivCAP_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBEP_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBACPRO_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC2_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC3_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC4_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC5_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_NivBAC8_OK = false;
        /// <summary>
        /// Language flags come in groups of three per language (Lecture, Ecriture, Parler), each
        /// set separately; there is no combined per-language value, so a check for one language
        /// must read all three.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_FR_Lecture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_FR_Ecriture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_FR_Parler_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EN_Lecture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EN_Ecriture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EN_Parler_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ES_Lecture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ES_Ecriture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ES_Parler_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_DE_Lecture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_DE_Ecriture_OK = false;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_DE_Parler_OK = false;

  
   

        #endregion
        #region properties

        /// <summary>
        /// The properties below pass straight through to the fields above; each setter stores the
        /// value with no check, notification or side effect, so assignment order does not matter.
        /// </summary>
        public bool Permis_A_OK
        {
            get { return m_Permis_A_OK; }
            set { m_Permis_A_OK = value; }
        }

        public bool Permis_B_OK
        {
            get { return m_Permis_B_OK; }
            set { m_Permis_B_OK = value; }
        }


        public bool Permis_C_OK
        {
            get { return m_Permis_C_OK; }
            set { m_Permis_C_OK = value; }
        }


        public bool Permis_D_OK
        {
            get { return m_Permis_D_OK; }
            set { m_Permis_D_OK = value; }
        }


        public bool Permis_E_OK
        {
            get { return m_Permis_E_OK; }
            set { m_Permis_E_OK = value; }
        }


        /// <summary>
        /// The CACES properties map one-to-one onto their fields; reading CACES3 tells nothing
        /// about CACES1 or CACES2.
        /// </summary>
        public bool Permis_CACES1_OK
        {
            get { return m_Permis_CACES1_OK; }
            set { m_Permis_CACES1_OK = value; }
        }


        public bool Permis_CACES2_OK
        {
            get { return m_Permis_CACES2_OK; }
            set { m_Permis_CACES2_OK = value; }
        }


        public bool Permis_CACES3_OK
        {
            get { return m_Permis_CACES3_OK; }
            set { m_Permis_CACES3_OK = value; }
        }


        public bool Permis_CACES4_OK
        {
            get { return m_Permis_CACES4_OK; }
            set { m_Permis_CACES4_OK = value; }
        }


        public bool Permis_CACES5_OK
        {
            get { return m_Permis_CACES5_OK; }
            set { m_Permis_CACES5_OK = value; }
        }


        public bool Permis_CACES6_OK
        {
            get { return m_Permis_CACES6_OK; }
            set { m_Permis_CACES6_OK = value; }
        }


        public bool Permis_Avion_PPL_OK
        {
            get { return m_Permis_Avion_PPL_OK; }
            set { m_Permis_Avion_PPL_OK = value; }
        }


        public bool Permis_Avion_CPL_OK
        {
            get { return m_Permis_Avion_CPL_OK; }
            set { m_Permis_Avion_CPL_OK = value; }
        }


        public bool Permis_Avion_ATPL_OK
        {
            get { return m_Permis_Avion_ATPL_OK; }
            set { m_Permis_Avion_ATPL_OK = value; }
        }


        public bool PermisBateau_CarteMer_OK
        {
            get { return m_PermisBateau_CarteMer_OK; }
            set { m_PermisBateau_CarteMer_OK = value; }
        }


        public bool PermisBateau_Cotier_OK
        {
            get { return m_PermisBateau_Cotier_OK; }
            set { m_PermisBateau_Cotier_OK = value; }
        }


        public bool PermisBateau_Hauturier_OK
        {
            get { return m_PermisBateau_Hauturier_OK; }
            set { m_PermisBateau_Hauturier_OK = value; }
        }


        public bool PermisBateau_Fluvial_OK
        {
            get { return m_PermisBateau_Fluvial_OK; }
            set { m_PermisBateau_Fluvial_OK = value; }
        }


        public bool PermisBateau_Peniche_OK
        {
            get { return m_PermisBateau_Peniche_OK; }
            set { m_PermisBateau_Peniche_OK = value; }
        }


        public bool BAFA_OK
        {
            get { return m_BAFA_OK; }
            set { m_BAFA_OK = value; }
        }


        public bool BAFD_OK
        {
            get { return m_BAFD_OK; }
            set { m_BAFD_OK = value; }
        }


        /// <summary>
        /// The level properties mirror the level flags one by one; none reads another flag.
        /// </summary>
        public bool NivCollege_OK
        {
            get { return m_NivCollege_OK; }
            set { m_NivCollege_OK = value; }
        }


        public bool NivCAP_OK
        {
            get { return m_NivCAP_OK; }
            set { m_NivCAP_OK = value; }
        }


        public bool NivBEP_OK
        {
            get { return m_NivBEP_OK; }
            set { m_NivBEP_OK = value; }
        }


        public bool NivBACPRO_OK
        {
            get { return m_NivBACPRO_OK; }
            set { m_NivBACPRO_OK = value; }
        }


        public bool NivBAC_OK
        {
            get { return m_NivBAC_OK; }
            set { m_NivBAC_OK = value; }
        }


        public bool NivBAC2_OK
        {
            get { return m_NivBAC2_OK; }
            set { m_NivBAC2_OK = value; }
        }


        public bool NivBAC3_OK
        {
            get { return m_NivBAC3_OK; }
            set { m_NivBAC3_OK = value; }
        }


        public bool NivBAC4_OK
        {
            get { return m_NivBAC4_OK; }
            set { m_NivBAC4_OK = value; }
        }


        public bool NivBAC5_OK
        {
            get { return m_NivBAC5_OK; }
            set { m_NivBAC5_OK = value; }
        }


        public bool NivBAC8_OK
        {
            get { return m_NivBAC8_OK; }
            set { m_NivBAC8_OK = value; }
        }


        /// <summary>
        /// Language properties map one-to-one onto their flags, for French and then for the other
        /// languages below.
        /// </summary>
        public bool FR_Lecture_OK
        {
            get { return m_FR_Lecture_OK; }
            set { m_FR_Lecture_OK = value; }
        }


        public bool FR_Ecriture_OK
        {
            get { return m_FR_Ecriture_OK; }
            set { m_FR_Ecriture_OK = value; }
        }


        public bool FR_Parler_OK
        {
            get { return m_FR_Parler_OK; }
            set { m_FR_Parler_OK = value; }
        }


        public bool EN_Lecture_OK
        {
            get { return m_EN_Lecture_OK; }
            set { m_EN_Lecture_OK = value; }
        }


        public bool EN_Ecriture_OK
        {
            get { return m_EN_Ecriture_OK; }
            set { m_EN_Ecriture_OK = value; }
        }


        public bool EN_Parler_OK
        {
            get { return m_EN_Parler_OK; }
            set { m_EN_Parler_OK = value; }
        }


        public bool ES_Lecture_OK
        {
            get { return m_ES_Lecture_OK; }
            set { m_ES_Lecture_OK = value; }
        }


        public bool ES_Ecriture_OK
        {
            get { return m_ES_Ecriture_OK; }
            set { m_ES_Ecriture_OK = value; }
        }


        public bool ES_Parler_OK
        {
            get { return m_ES_Parler_OK; }
            set { m_ES_Parler_OK = value; }
        }


        public bool DE_Lecture_OK
        {
            get { return m_DE_Lecture_OK; }
            set { m_DE_Lecture_OK = value; }
        }


        public bool DE_Ecriture_OK
        {
            get { return m_DE_Ecriture_OK; }
            set { m_DE_Ecriture_OK = value; }
        }


        public bool DE_Parler_OK
        {
            get { return m_DE_Parler_OK; }
            set { m_DE_Parler_OK = value; }
        }

        /// <summary>
        /// Key compared by PersonneList.GetByIdTem; assigning it changes which id finds this person
        /// there.
        /// </summary>
        public int idKey
        {
            get { return m_idKey; }
            set { m_idKey = value; }
        }

        /// <summary>
        /// Any short is accepted; no lookup against a type list happens here.
        /// </summary>
        public short IdTypePersonne
        {
            get { return m_IdTypePersonne; }
            set { m_IdTypePersonne = value; }
        }

        /// <summary>
        /// Same as IdTypePersonne: the value is stored without any check.
        /// </summary>
        public short IdFonctionPersonne
        {
            get { return m_IdFonctionPersonne; }
            set { m_IdFonctionPersonne = value; }
        }

        /// <summary>
        /// Reference, Nom, Prenom and Remarque have no initializer, so they read as null until set;
        /// callers that format or compare names must handle null.
        /// </summary>
        public string Reference
        {
            get { return m_Reference; }
            set { m_Reference = value; }
        }

        public string Nom
        {
            get { return m_Nom; }
            set { m_Nom = value; }
        }

        public string Prenom
        {
            get { return m_Prenom; }
            set { m_Prenom = value; }
        }

        /// <summary>
        /// Assigning replaces the Adresse reference outright rather than copying values into the
        /// existing object, so other holders of the old object keep seeing the old one.
        /// </summary>
        public Adresse AdressePersonne
        {
            get { return m_AdressePersonne; }
            set { m_AdressePersonne = value; }
        }

        /// <summary>
        /// Stored exactly as given, including its time part and Kind; nothing here strips the time.
        /// </summary>
        public DateTime DateNaissance
        {
            get { return m_DateNaissance; }
            set { m_DateNaissance = value; }
        }

        /// <summary>
        /// Replaces the reference in the same way as the address setter.
        /// </summary>
        public TarifsBaseItem TarifBaseItem
        {
            get { return m_TarifBaseItem; }
            set { m_TarifBaseItem = value; }
        }

        /// <summary>
        /// Free text with no length or null check.
        /// </summary>
        public string Remarque
        {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }
        #endregion
    }
}
