/*
 * Holds a flat set of printing options as private fields, each exposed through a public get/set
 * property that only reads or writes that field. Nothing here validates, converts or links one
 * value to another, so a reader gets back exactly what was last written, or the field initializer
 * or type default when nothing was written yet. Consumers decide what each flag, text, short code
 * or path means and must keep related values consistent themselves. A companion list type gathers
 * several option sets and finds one by its IdOption value with a linear search.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;



namespace galrarix.soltetia.CoreStd
{


    /// <summary>
    /// Has no constructor, so a new instance's state comes entirely from the field initializers
    /// below. Fields without an initializer start at the type default: false for bool, 0 for short
    /// and int, null for string, nullable DateTime and ArticleComptable, and DateTime.MinValue for
    /// the plain DateTime. Any code that builds a fresh instance and reads it before assigning gets
    /// those values, and the explicit true initializers are what make some options start enabled.
    /// </summary>
    public class OptionsPrinting
    {
        #region Variable membérielle

        /// <summary>
        /// The DebuggerBrowsable(Never) attribute on every backing field hides it from debugger
        /// variable windows, so only the matching public properties show when inspecting an
        /// instance. m_IdOption starts at 0 until set and is the key that
        /// OptionsPrintingList.GetById compares against.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdOption;

        /// <summary>
        /// Stored as a 16-bit signed value with no range check, so any value from -32768 to 32767
        /// is accepted. A new instance holds 0 until a caller assigns one.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_ModeleDocument;

        /// <summary>
        /// No unit or bounds are enforced here. Zero or a negative height is kept exactly as given
        /// and passed on to whatever reads HauteurEntete.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_HauteurEntete;

        /// <summary>
        /// Path strings are kept as plain text and start as null. Nothing here checks that the path
        /// exists or is well formed; that is left to the consumer.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_CheminLogo;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_CheminCG;

        /// <summary>
        /// The three page-title fields mix casing, m_titrePage1 and m_titrePage3 against
        /// m_TitrePage2. The public properties TitrePage1 to TitrePage3 hide this, so search by the
        /// field spelling when tracing a field directly.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_titrePage1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_TitrePage2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_titrePage3;

        /// <summary>
        /// All seven ...EstAFacturer fields start true through their initializers, so a new
        /// instance has every one enabled until a caller turns some off. Each flag is independent,
        /// and the class accepts all seven being false.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_LundiEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_MardiEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_MercrediEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_JeudiEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_VendrediEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_SamediEstAFacturer = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_DimancheEstAFacturer = true;

        /// <summary>
        /// The explicit false matches the bool default, so removing the initializer would not
        /// change behaviour. It only makes the starting value visible.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AutorisationPro = false;

        /// <summary>
        /// These Imprimer... flags have no initializer, so each starts false and a fresh instance
        /// asks for none of these blocks until set. The exception is m_ImprimerBlocRemarque further
        /// down, which starts true.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerConditionGenerales;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerLogo;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocInfoSociete;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocDateEdition;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocElementLouer;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocAccessoire;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocLivraison;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocComplement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocSignatureClient;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocSignatureSociete;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocObservation;

        /// <summary>
        /// The only Imprimer... flag initialized to true. Code that builds a default instance and
        /// reads every block flag will see this one enabled and the others disabled.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerBlocRemarque = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ImprimerRectoVerso;

        /// <summary>
        /// Independent of m_NumContrat and m_TitreContrat. Setting this flag does not change either
        /// string, and combining them is left to the consumer.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_MettreNumContratDansTitre;

        /// <summary>
        /// The explicit 0 equals the short default. Any meaning given to 0 or other values is
        /// applied outside this class; no values are rejected here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_ModeNumerotationContrat = 0;

        /// <summary>
        /// Starts true, so a new instance reports that tariffs should be shown unless told
        /// otherwise.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherTarif = true;

        /// <summary>
        /// Starts false through an explicit initializer that matches the bool default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherHeureLivraison = false;

        /// <summary>
        /// Starts true, so a default instance asks for delivery lines to be grouped.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_RegrouperLigneLivraison = true;

        /// <summary>
        /// Nullable so that "not set" (null) is told apart from any real time of day. Readers must
        /// check HasValue before using Value, or an InvalidOperationException is thrown.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_HeureDebutFActurationJour;

        /// <summary>
        /// Set independently of the start value. The class does not check that the end comes after
        /// the start, and either one may be null while the other has a value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_HeureFinFActurationJour;

        /// <summary>
        /// A short code with no range check and a default of 0. Its values are interpreted
        /// elsewhere.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_LLD_TypeLoyerFacturer;

        /// <summary>
        /// Null until set. A consumer printing this title must handle null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreBlocElementLouer;

        /// <summary>
        /// The twelve column-visibility flags all start false, so a fresh instance shows no columns
        /// until each wanted flag is set. The columns are separate fields, not an array, so code
        /// that needs "column n" must map n to the right property by hand. Adding a column means
        /// adding a new field and property pair.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol3;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol4;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol5;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol6;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol7;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol8;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol9;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol10;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol11;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherElementLouerCol12;

        /// <summary>
        /// The twelve column titles start null and are not tied to the visibility flags above.
        /// Hiding a column does not clear its title, and a visible column may have a null title.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol3;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol4;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol5;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol6;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol7;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol8;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol9;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol10;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol11;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerTitreCol12;
        /// <summary>
        /// The two group headings are separate strings named after column pairs 3-4 and 5-6.
        /// Nothing here links them to those columns' flags or titles.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerSurTitreCol3et4;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ElementLouerSurTitreCol5et6;
        /// <summary>
        /// A separate flag from m_ImprimerBlocObservation. The two are never synchronised, so they
        /// can disagree, and the consumer decides which one governs.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherBlocObservation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreBlocObservation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SousTitreBlocObservationCol1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SousTitreBlocObservationCol2;
        /// <summary>
        /// The L2C1 to L3C2 texts form a two-by-two grid under the two column subtitles, named by
        /// line and column in the field names. All start null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TextBlocObservationL2C1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TextBlocObservationL2C2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TextBlocObservationL3C1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TextBlocObservationL3C2;
        /// <summary>
        /// Four independent signature captions plus one shared sub-caption below. All start null,
        /// and none depends on the signature block flags earlier in the field list.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BlocObservationTitreSignature1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BlocObservationTitreSignature2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BlocObservationTitreSignature3;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BlocObservationTitreSignature4;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BlocObservationTextSousTitreSignature;
        /// <summary>
        /// Starts false. Only stored here; any reloading of the logo or CG files based on it
        /// happens in code that reads ForcerMajLogoEtCG.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ForcerMajLogoEtCG;
        /// <summary>
        /// Free-text blocks that start null. No format or length is enforced.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CoordonneesClient;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CoordonneesAgence;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_RemarqueLibre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreContrat;
        /// <summary>
        /// Non-nullable, so an unset date reads as DateTime.MinValue rather than null. Consumers
        /// that need "no date" must test for that value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_ContratLoc_Date;
        /// <summary>
        /// Held as a string, separate from the numbering mode in m_ModeNumerotationContrat. The
        /// class does not produce or check the number against the mode.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_NumContrat;

        /// <summary>
        /// The three ArticleComptable references start null and stay null until assigned. Consumers
        /// must handle a missing article for each line kind.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ArticleComptable m_ArticleForLigneLoc;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ArticleComptable m_ArticleForLigneLivr;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ArticleComptable m_ArticleForLigneAssur;

        /// <summary>
        /// Starts false through an explicit initializer that matches the bool default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ForcerQtyJourLoc1 = false;

        /// <summary>
        /// Starts false and is independent of m_ImprimerConditionGenerales and m_CheminCG. No check
        /// ties these values together.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherPageCG;

        /// <summary>
        /// Both address lookup flags start true, so a default instance asks for both lookups unless
        /// told otherwise.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_RechercherAdresseClientGeopoint = true;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_RechercherAdresseSocietetGeopoint = true;

        /// <summary>
        /// Starts true on a new instance.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AfficherTypeTrajetTravel = true;
        
        /// <summary>
        /// Null until set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleAssurance;




        #region class properties 

        /// <summary>
        /// Every property in this region follows the same pattern: the getter returns the backing
        /// field and the setter overwrites it. There are no side effects, change events or checks,
        /// so setting a value twice just keeps the last one.
        /// </summary>
        public bool ImprimerBlocRemarque
        {
            get
            {
                return m_ImprimerBlocRemarque;
            }
            set
            {
                m_ImprimerBlocRemarque = value;
            }
        }

        /// <summary>
        /// Accepts null or empty text unchanged.
        /// </summary>
        public string CoordonneesClient
        {
            get
            {
                return m_CoordonneesClient;
            }
            set
            {
                m_CoordonneesClient = value;
            }
        }

        public string CoordonneesAgence
        {
            get
            {
                return m_CoordonneesAgence;
            }
            set
            {
                m_CoordonneesAgence = value;
            }
        }

        public string RemarqueLibre
        {
            get
            {
                return m_RemarqueLibre;
            }
            set
            {
                m_RemarqueLibre = value;
            }
        }

        public string TitreContrat
        {
            get
            {
                return m_TitreContrat;
            }
            set
            {
                m_TitreContrat = value;
            }
        }
        /// <summary>
        /// Setting DateTime.MinValue here cannot be told apart from never having set it, because
        /// that is also the field's default.
        /// </summary>
        public DateTime ContratLoc_Date
        {
            get
            {
                return m_ContratLoc_Date;
            }
            set
            {
                m_ContratLoc_Date = value;
            }
        }
        
        /// <summary>
        /// Any short is accepted. Validating the mode is the caller's job.
        /// </summary>
        public short ModeNumerotationContrat
        {
            get
            {
                return m_ModeNumerotationContrat;
            }
            set
            {
                m_ModeNumerotationContrat = value;
            }
        }

        /// <summary>
        /// Stored as given, including null or empty.
        /// </summary>
        public string NumContrat
        {
            get
            {
                return m_NumContrat;
            }
            set
            {
                m_NumContrat = value;
            }
        }

        public bool AfficherTarif
        {

            get
            {
                return m_AfficherTarif;
            }
            set
            {
                m_AfficherTarif = value;
            }
        }

        public bool AfficherHeureLivraison
        {

            get
            {
                return m_AfficherHeureLivraison;
            }
            set
            {
                m_AfficherHeureLivraison = value;
            }
        }

        public bool RegrouperLigneLivraison
        {
            get
            {
                return m_RegrouperLigneLivraison;
            }
            set
            {
                m_RegrouperLigneLivraison = value;
            }
        }

        /// <summary>
        /// Starts false. The setter stores the flag only; no quantity is changed here.
        /// </summary>
        public bool ForcerQtyJourLoc1
        {
            get
            {
                return m_ForcerQtyJourLoc1;
            }
            set
            {
                m_ForcerQtyJourLoc1 = value;
            }
        }

        /// <summary>
        /// The same pattern applies to the three ArticleComptable properties: assigning null clears
        /// the stored article, and the getter then returns null.
        /// </summary>
        public ArticleComptable ArticleForLigneLoc
        {
            get
            {
                return m_ArticleForLigneLoc;
            }
            set
            {
                m_ArticleForLigneLoc = value;
            }
        }

        public ArticleComptable ArticleForLigneLivr
        {
            get
            {
                return m_ArticleForLigneLivr;
            }
            set
            {
                m_ArticleForLigneLivr = value;
            }
        }

        public ArticleComptable ArticleForLigneAssur
        {
            get
            {
                return m_ArticleForLigneAssur;
            }
            set
            {
                m_ArticleForLigneAssur = value;
            }
        }

        public bool AfficherPageCG
        {
            get
            {
                return m_AfficherPageCG;
            }
            set
            {
                m_AfficherPageCG = value;
            }
        }

        public bool RechercherAdresseClientGeopoint
        {

            get
            {
                return m_RechercherAdresseClientGeopoint;
            }
            set
            {
                m_RechercherAdresseClientGeopoint = value;
            }
        }

        public bool RechercherAdresseSocietetGeopoint
        {

            get
            {
                return m_RechercherAdresseSocietetGeopoint;
            }
            set
            {
                m_RechercherAdresseSocietetGeopoint = value;
            }
        }


        public bool AfficherTypeTrajetTravel
        {
            get
            {
                return m_AfficherTypeTrajetTravel;
            }
            set
            {
                m_AfficherTypeTrajetTravel = value;
            }
        }


        public string LibelleAssurance
        {

            get
            {
                return m_LibelleAssurance;
            }
            set
            {
                m_LibelleAssurance = value;
            }
        }

        /// <summary>
        /// GetById in OptionsPrintingList matches on this value. Nothing prevents two instances
        /// from sharing an id, and changing it after an instance is in a list changes which lookups
        /// find it.
        /// </summary>
        public int IdOption
        {
            get
            {
                return m_IdOption;
            }
            set
            {
                m_IdOption = value;
            }
        }

        /// <summary>
        /// No lower or upper bound is applied. The Int16 range is the only limit.
        /// </summary>
        public System.Int16 HauteurEntete
        {
            get
            {
                return m_HauteurEntete;
            }
            set
            {
                m_HauteurEntete = value;
            }
        }


        /// <summary>
        /// Returned exactly as stored. No path normalisation or existence check is done.
        /// </summary>
        public System.String CheminLogo
        {
            get
            {
                return m_CheminLogo;
            }
            set
            {
                m_CheminLogo = value;
            }
        }



        public System.String CheminCG
        {
            get
            {
                return m_CheminCG;
            }
            set
            {
                m_CheminCG = value;
            }
        }

        /// <summary>
        /// Backed by m_titrePage1 with a lowercase t, unlike m_TitrePage2. Renaming either without
        /// the other breaks the pairing.
        /// </summary>
        public System.String TitrePage1
        {
            get
            {
                return m_titrePage1;
            }
            set
            {
                m_titrePage1 = value;
            }
        }


        public System.String TitrePage2
        {
            get
            {
                return m_TitrePage2;
            }
            set
            {
                m_TitrePage2 = value;
            }
        }


        /// <summary>
        /// Backed by m_titrePage3, which again uses the lowercase field spelling.
        /// </summary>
        public System.String TitrePage3
        {
            get
            {
                return m_titrePage3;
            }
            set
            {
                m_titrePage3 = value;
            }
        }

        public bool MettreNumContratDansTitre
        {
            get
            {
                return m_MettreNumContratDansTitre;
            }
            set
            {
                m_MettreNumContratDansTitre = value;
            }
        }
      
        /// <summary>
        /// Writes m_ImprimerBlocObservation only. AfficherBlocObservation keeps its own value and
        /// is not touched.
        /// </summary>
        public bool ImprimerBlocObservation
        {
            get
            {
                return m_ImprimerBlocObservation;
            }
            set
            {
                m_ImprimerBlocObservation = value;
            }
        }


        public bool ImprimerBlocInfoSociete
        {
            get
            {
                return m_ImprimerBlocInfoSociete;
            }
            set
            {
                m_ImprimerBlocInfoSociete = value;
            }
        }

        public bool ImprimerBlocDateEdition
        {
            get
            {
                return m_ImprimerBlocDateEdition;
            }
            set
            {
                m_ImprimerBlocDateEdition = value;
            }
        }

        public bool ImprimerBlocSignatureSociete
        {
            get
            {
                return m_ImprimerBlocSignatureSociete;
            }
            set
            {
                m_ImprimerBlocSignatureSociete = value;
            }
        }

        public bool ImprimerBlocSignatureClient
        {
            get
            {
                return m_ImprimerBlocSignatureClient;
            }
            set
            {
                m_ImprimerBlocSignatureClient = value;
            }
        }

        public bool ImprimerBlocComplement
        {
            get
            {
                return m_ImprimerBlocComplement;
            }
            set
            {
                m_ImprimerBlocComplement = value;
            }
        }

        public bool ImprimerBlocLivraison
        {
            get
            {
                return m_ImprimerBlocLivraison;
            }
            set
            {
                m_ImprimerBlocLivraison = value;
            }
        }

        public bool ImprimerBlocElementLouer
        {
            get
            {
                return m_ImprimerBlocElementLouer;
            }
            set
            {
                m_ImprimerBlocElementLouer = value;
            }
        }

        public bool ImprimerBlocAccessoire
        {
            get
            {
                return m_ImprimerBlocAccessoire;
            }
            set
            {
                m_ImprimerBlocAccessoire = value;
            }
        }

        public bool ImprimerLogo
        {
            get
            {
                return m_ImprimerLogo;
            }
            set
            {
                m_ImprimerLogo = value;
            }
        }

        public bool ImprimerRectoVerso
        {
            get
            {
                return m_ImprimerRectoVerso;
            }
            set
            {
                m_ImprimerRectoVerso = value;
            }
        }

        /// <summary>
        /// Stores any Int16 value without mapping it to a model. Unknown values come back
        /// unchanged.
        /// </summary>
        public System.Int16 ModeleDocument
        {
            get
            {
                return m_ModeleDocument;
            }
            set
            {
                m_ModeleDocument = value;
            }
        }

        /// <summary>
        /// Each day property reads and writes only its own field. Setting one never affects the
        /// other six, and all start true.
        /// </summary>
        public bool LundiEstAFacturer
        {
            get
            {
                return m_LundiEstAFacturer;
            }
            set
            {
                m_LundiEstAFacturer = value;
            }
        }
        public bool MardiEstAFacturer
        {
            get
            {
                return m_MardiEstAFacturer;
            }
            set
            {
                m_MardiEstAFacturer = value;
            }
        }
        public bool MercrediEstAFacturer
        {
            get
            {
                return m_MercrediEstAFacturer;
            }
            set
            {
                m_MercrediEstAFacturer = value;
            }
        }
        public bool JeudiEstAFacturer
        {
            get
            {
                return m_JeudiEstAFacturer;
            }
            set
            {
                m_JeudiEstAFacturer = value;
            }
        }
        public bool VendrediEstAFacturer
        {
            get
            {
                return m_VendrediEstAFacturer;
            }
            set
            {
                m_VendrediEstAFacturer = value;
            }
        }
        public bool SamediEstAFacturer
        {
            get
            {
                return m_SamediEstAFacturer;
            }
            set
            {
                m_SamediEstAFacturer = value;
            }
        }

        /// <summary>
        /// Like the other six day properties, this flag starts true and is changed only through its
        /// own setter.
        /// </summary>
        public bool DimancheEstAFacturer
        {
            get
            {
                return m_DimancheEstAFacturer;
            }
            set
            {
                m_DimancheEstAFacturer = value;
            }
        }

        /// <summary>
        /// Independent of AfficherPageCG and CheminCG. The class enforces no combination of the
        /// three.
        /// </summary>
        public bool ImprimerConditionGenerales
        {
            get
            {
                return m_ImprimerConditionGenerales;
            }
            set
            {
                m_ImprimerConditionGenerales = value;
            }
        }

        /// <summary>
        /// Starts false, so a default instance reports the option as off.
        /// </summary>
        public bool AutorisationPro
        {
            get
            {
                return m_AutorisationPro;
            }
            set
            {
                m_AutorisationPro = value;
            }
        }

        /// <summary>
        /// The property spelling differs from its field, m_HeureDebutFActurationJour with a capital
        /// A. Search by both spellings when tracing uses. Assigning null clears the value.
        /// </summary>
        public DateTime? HeureDebutFacturationJour
        {
            get
            {
                return m_HeureDebutFActurationJour;
            }
            set
            {
                m_HeureDebutFActurationJour = value;
            }
        }

        /// <summary>
        /// Backed by m_HeureFinFActurationJour. Nothing compares it with HeureDebutFacturationJour,
        /// so the end may be earlier than the start or set while the start is null.
        /// </summary>
        public DateTime? HeureFinFacturationJour
        {
            get
            {
                return m_HeureFinFActurationJour;
            }
            set
            {
                m_HeureFinFActurationJour = value;
            }
        }


        /// <summary>
        /// A raw short code passed through unchanged; 0 on a new instance.
        /// </summary>
        public short LLD_TypeLoyerFacturer
        {
            get
            {
                return m_LLD_TypeLoyerFacturer;
            }
            set
            {
                m_LLD_TypeLoyerFacturer = value;
            }
        }

        public string TitreBlocElementLouer
        {
            get
            {
                return m_TitreBlocElementLouer;
            }
            set
            {
                m_TitreBlocElementLouer = value;
            }
        }


        /// <summary>
        /// Col1 to Col12 visibility properties all use the same plain pattern and all start false.
        /// Each is set separately, so enabling several columns takes one assignment per column.
        /// </summary>
        public bool AfficherElementLouerCol1
        {
            get
            {
                return m_AfficherElementLouerCol1;
            }
            set
            {
                m_AfficherElementLouerCol1 = value;
            }
        }

        public bool AfficherElementLouerCol2
        {
            get
            {
                return m_AfficherElementLouerCol2;
            }
            set
            {
                m_AfficherElementLouerCol2 = value;
            }
        }
        public bool AfficherElementLouerCol3
        {
            get
            {
                return m_AfficherElementLouerCol3;
            }
            set
            {
                m_AfficherElementLouerCol3 = value;
            }
        }
        public bool AfficherElementLouerCol4
        {
            get
            {
                return m_AfficherElementLouerCol4;
            }
            set
            {
                m_AfficherElementLouerCol4 = value;
            }
        }
        public bool AfficherElementLouerCol5
        {
            get
            {
                return m_AfficherElementLouerCol5;
            }
            set
            {
                m_AfficherElementLouerCol5 = value;
            }
        }
        public bool AfficherElementLouerCol6
        {
            get
            {
                return m_AfficherElementLouerCol6;
            }
            set
            {
                m_AfficherElementLouerCol6 = value;
            }
        }
        public bool AfficherElementLouerCol7
        {
            get
            {
                return m_AfficherElementLouerCol7;
            }
            set
            {
                m_AfficherElementLouerCol7 = value;
            }
        }
        public bool AfficherElementLouerCol8
        {
            get
            {
                return m_AfficherElementLouerCol8;
            }
            set
            {
                m_AfficherElementLouerCol8 = value;
            }
        }
        public bool AfficherElementLouerCol9
        {
            get
            {
                return m_AfficherElementLouerCol9;
            }
            set
            {
                m_AfficherElementLouerCol9 = value;
            }
        }
        public bool AfficherElementLouerCol10
        {
            get
            {
                return m_AfficherElementLouerCol10;
            }
            set
            {
                m_AfficherElementLouerCol10 = value;
            }
        }

        public bool AfficherElementLouerCol11
        {
            get
            {
                return m_AfficherElementLouerCol11;
            }
            set
            {
                m_AfficherElementLouerCol11 = value;
            }
        }

        public bool AfficherElementLouerCol12
        {
            get
            {
                return m_AfficherElementLouerCol12;
            }
            set
            {
                m_AfficherElementLouerCol12 = value;
            }
        }

        /// <summary>
        /// Column title properties store any string, including null. They are not checked against
        /// the matching AfficherElementLouerColN flag.
        /// </summary>
        public string ElementLouerTitreCol1
        {
            get
            {
                return m_ElementLouerTitreCol1;
            }
            set
            {
                m_ElementLouerTitreCol1 = value;
            }
        }

        public string ElementLouerTitreCol2
        {
            get
            {
                return m_ElementLouerTitreCol2;
            }
            set
            {
                m_ElementLouerTitreCol2 = value;
            }
        }

        public string ElementLouerTitreCol3
        {
            get
            {
                return m_ElementLouerTitreCol3;
            }
            set
            {
                m_ElementLouerTitreCol3 = value;
            }
        }

        public string ElementLouerTitreCol4
        {
            get
            {
                return m_ElementLouerTitreCol4;
            }
            set
            {
                m_ElementLouerTitreCol4 = value;
            }
        }

        public string ElementLouerTitreCol5
        {
            get
            {
                return m_ElementLouerTitreCol5;
            }
            set
            {
                m_ElementLouerTitreCol5 = value;
            }
        }

        public string ElementLouerTitreCol6
        {
            get
            {
                return m_ElementLouerTitreCol6;
            }
            set
            {
                m_ElementLouerTitreCol6 = value;
            }
        }

        public string ElementLouerTitreCol7
        {
            get
            {
                return m_ElementLouerTitreCol7;
            }
            set
            {
                m_ElementLouerTitreCol7 = value;
            }
        }

        public string ElementLouerTitreCol8
        {
            get
            {
                return m_ElementLouerTitreCol8;
            }
            set
            {
                m_ElementLouerTitreCol8 = value;
            }
        }

        public string ElementLouerTitreCol9
        {
            get
            {
                return m_ElementLouerTitreCol9;
            }
            set
            {
                m_ElementLouerTitreCol9 = value;
            }
        }

        public string ElementLouerTitreCol10
        {
            get
            {
                return m_ElementLouerTitreCol10;
            }
            set
            {
                m_ElementLouerTitreCol10 = value;
            }
        }
        public string ElementLouerTitreCol11
        {
            get
            {
                return m_ElementLouerTitreCol11;
            }
            set
            {
                m_ElementLouerTitreCol11 = value;
            }
        }
        public string ElementLouerTitreCol12
        {
            get
            {
                return m_ElementLouerTitreCol12;
            }
            set
            {
                m_ElementLouerTitreCol12 = value;
            }
        }

        /// <summary>
        /// Group heading above columns 3 and 4, kept apart from those columns' own titles and
        /// flags.
        /// </summary>
        public string ElementLouerSurTitreCol3et4
        {
            get
            {
                return m_ElementLouerSurTitreCol3et4;
            }
            set
            {
                m_ElementLouerSurTitreCol3et4 = value;
            }
        }

        /// <summary>
        /// Group heading above columns 5 and 6, with the same independence from those columns'
        /// titles and flags.
        /// </summary>
        public string ElementLouerSurTitreCol5et6
        {
            get
            {
                return m_ElementLouerSurTitreCol5et6;
            }
            set
            {
                m_ElementLouerSurTitreCol5et6 = value;
            }
        }

        /// <summary>
        /// Reads and writes m_AfficherBlocObservation only, not ImprimerBlocObservation.
        /// </summary>
        public bool AfficherBlocObservation
        {
            get
            {
                return m_AfficherBlocObservation;
            }
            set
            {
                m_AfficherBlocObservation = value;
            }
        }

        public string TitreBlocObservation
        {
            get
            {
                return m_TitreBlocObservation;
            }
            set
            {
                m_TitreBlocObservation = value;
            }
        }

        public string SousTitreBlocObservationCol1
        {
            get
            {
                return m_SousTitreBlocObservationCol1;
            }
            set
            {
                m_SousTitreBlocObservationCol1 = value;
            }
        }

        public string SousTitreBlocObservationCol2
        {
            get
            {
                return m_SousTitreBlocObservationCol2;
            }
            set
            {
                m_SousTitreBlocObservationCol2 = value;
            }
        }

        /// <summary>
        /// The four grid texts are separate properties, so a full refresh needs four assignments.
        /// Any left unset stay null.
        /// </summary>
        public string TextBlocObservationL2C1
        {
            get
            {
                return m_TextBlocObservationL2C1;
            }
            set
            {
                m_TextBlocObservationL2C1 = value;
            }
        }

        public string TextBlocObservationL2C2
        {
            get
            {
                return m_TextBlocObservationL2C2;
            }
            set
            {
                m_TextBlocObservationL2C2 = value;
            }
        }
        public string TextBlocObservationL3C1
        {
            get
            {
                return m_TextBlocObservationL3C1;
            }
            set
            {
                m_TextBlocObservationL3C1 = value;
            }
        }

        public string TextBlocObservationL3C2
        {
            get
            {
                return m_TextBlocObservationL3C2;
            }
            set
            {
                m_TextBlocObservationL3C2 = value;
            }
        }

        /// <summary>
        /// The four caption properties are independent. Setting fewer than four leaves the rest
        /// null.
        /// </summary>
        public string BlocObservationTitreSignature1
        {
            get
            {
                return m_BlocObservationTitreSignature1;
            }
            set
            {
                m_BlocObservationTitreSignature1 = value;
            }
        }

        public string BlocObservationTitreSignature2 
        {
            get
            {
                return m_BlocObservationTitreSignature2;
            }
            set
            {
                m_BlocObservationTitreSignature2 = value;
            }
        }

        public string BlocObservationTitreSignature3
        {
            get
            {
                return m_BlocObservationTitreSignature3;
            }
            set
            {
                m_BlocObservationTitreSignature3 = value;
            }
        }
        public string BlocObservationTitreSignature4
        {
            get
            {
                return m_BlocObservationTitreSignature4;
            }
            set
            {
                m_BlocObservationTitreSignature4 = value;
            }
        }

        /// <summary>
        /// One shared sub-caption string, separate from the four captions above.
        /// </summary>
        public string BlocObservationTextSousTitreSignature
        {
            get
            {
                return m_BlocObservationTextSousTitreSignature;
            }
            set
            {
                m_BlocObservationTextSousTitreSignature = value;
            }
        }





        /// <summary>
        /// Only stores the flag. Reading it has no effect on CheminLogo or CheminCG.
        /// </summary>
        public bool ForcerMajLogoEtCG
        {
            get
            {
                return m_ForcerMajLogoEtCG;
            }
            set
            {
                m_ForcerMajLogoEtCG = value;
            }
        }

        #endregion




        #endregion
    }



    /// <summary>
    /// A List of OptionsPrinting with all standard List operations plus a lookup by identifier. It
    /// does not enforce unique IdOption values or reject null entries.
    /// </summary>
    public class OptionsPrintingList : List<OptionsPrinting>
    {
        /// <summary>
        /// Creates an empty list.
        /// </summary>
        public OptionsPrintingList()
        {
        }

        /// <summary>
        /// Copies the elements of the given sequence into a new list in enumeration order, as List
        /// does. A null collection throws ArgumentNullException from the base constructor. Later
        /// changes to the source sequence do not add or remove entries here.
        /// </summary>
        public OptionsPrintingList(IEnumerable<OptionsPrinting> collection)
            : base(collection)
        {
        }

        /// <summary>
        /// Returns the first entry whose IdOption equals id, or null when none matches, so callers
        /// must handle null. If several entries share an identifier, only the earliest in list
        /// order is returned.
        /// </summary>
        public OptionsPrinting GetById(int id)
        {
            // Find scans from index 0 and stops at the first match, so a lookup costs time in
            // proportion to the list length in the worst case. A null entry in the list would
            // throw a NullReferenceException when the delegate reads its IdOption.
            return this.Find(delegate (OptionsPrinting it) { return it.IdOption == id; });
        }
    }
}
