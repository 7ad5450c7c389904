/*
 * Describes payment search criteria and typed collections of payments. PaiementBaseFiltre keeps
 * each criterion in a nullable field, where null means "not set". Callers fill its properties,
 * then ask HasRestriction or the per-criterion HasRestrictionBy methods which criteria apply, and
 * ResetFiltre clears them so one instance can be reused. PaiementBaseList and PaiementDetailList
 * wrap List to find a payment by Id or PaiementKey, and PaiementDetail adds purchased articles and
 * a billing address to PaiementBase.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Every criterion is nullable so that "no value" stays distinct from a real value. A
    /// MontantTotal of 0 or a status of 0 still counts as a restriction.
    /// </summary>
    public class PaiementBaseFiltre
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int32> m_IdPaiement = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int16> m_PaiementStatut = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_Libelle = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Decimal> m_MontantTotal = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int16> m_MethodePaiement = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_PaiementKey = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_PaiementToken = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_IdPayeur = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int32> m_IdUserLogiciel = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int32> m_IdClient = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateCreationPaiement = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Int32> m_NumFactEntete = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateReceptionPaiement = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateRelancePaiement = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateAnnulationPaiement = null;

        /// <summary>
        /// This is a sort option rather than a match criterion, yet HasRestriction counts it like
        /// the others once it holds either true or false.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Boolean> m_OrdeyByDateCreationPaiementDESC = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateDebutRecherche = null;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<DateTime> m_DateFinRecherche = null;

        /// <summary>
        /// Backing field of the RechercheParDateDebut property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Boolean> m_RechercheParDateCreationPaiement = null;

        /// <summary>
        /// Backing field of the RechercheParDateFin property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Nullable<Boolean> m_RechercheParDateValidationPaiement = null;

        //------------------------------------------------
        public PaiementBaseFiltre()
        {
            // Runs the same clearing used when reusing a filter, so a new filter and a reset one
            // leave the cleared criteria in the same state.
            this.ResetFiltre();
        }

        //------------------------------------------------
        public void ResetFiltre()
        {            
            // Each criterion is set back to null one by one. String criteria return to null rather
            // than "", though the HasRestrictionBy checks treat both as unset.
            this.m_IdPaiement = null;
            this.m_IdUserLogiciel = null;
            this.m_IdClient = null;
            this.m_PaiementKey = null;
            this.m_PaiementToken = null;
            this.m_Libelle = null;
            this.m_IdPayeur = null;
            this.m_PaiementStatut = null;
            this.m_MontantTotal = null;
            this.m_MethodePaiement = null;
            this.m_DateCreationPaiement = null;
            this.m_DateReceptionPaiement = null;
            this.m_DateRelancePaiement = null;
            this.m_DateAnnulationPaiement = null;
            this.m_OrdeyByDateCreationPaiementDESC = null;
        }

        
        /// <summary>
        /// Properties are direct pass-throughs with no validation, so any value, such as an empty
        /// string or a negative amount, is stored as given.
        /// </summary>
        public Nullable<Int32> IdPaiement
        {
            get { return m_IdPaiement; }
            set { m_IdPaiement = value; }
        }

        /// <summary>
        /// This is a raw Int16 code. PaiementStatusEnumTools.GetValue turns it into
        /// PaiementStatutEnum, and null or unknown codes fall back to the enum's value 0.
        /// </summary>
        public Nullable<Int16> PaiementStatut
        {
            get { return m_PaiementStatut; }
            set { m_PaiementStatut = value; }
        }

        public String Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        public Nullable<Decimal> MontantTotal
        {
            get { return m_MontantTotal; }
            set { m_MontantTotal = value; }
        }

        /// <summary>
        /// This is a raw Int16 code. PaiementMethodeEnumTools.GetValue turns it into
        /// PaiementMethodeEnum, with the same fallback to 0 for null or undefined codes.
        /// </summary>
        public Nullable<Int16> MethodePaiement
        {
            get { return m_MethodePaiement; }
            set { m_MethodePaiement = value; }
        }

        public String PaiementKey
        {
            get { return m_PaiementKey; }
            set { m_PaiementKey = value; }
        }

        public String PaiementToken
        {
            get { return m_PaiementToken; }
            set { m_PaiementToken = value; }
        }

        public String IdPayeur
        {
            get { return m_IdPayeur; }
            set { m_IdPayeur = value; }
        }

        public Nullable<Int32> IdUserLogiciel
        {
            get { return m_IdUserLogiciel; }
            set { m_IdUserLogiciel = value; }
        }

        public Nullable<Int32> IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }

        public Nullable<DateTime> DateCreationPaiement
        {
            get { return m_DateCreationPaiement; }
            set { m_DateCreationPaiement = value; }
        }

        public Nullable<Int32> NumFactEntete
        {
            get { return m_NumFactEntete; }
            set { m_NumFactEntete = value; }
        }

        public Nullable<DateTime> DateReceptionPaiement
        {
            get { return m_DateReceptionPaiement; }
            set { m_DateReceptionPaiement = value; }
        }


        public Nullable<DateTime> DateRelancePaiement
        {
            get { return m_DateRelancePaiement; }
            set { m_DateRelancePaiement = value; }
        }

        public Nullable<DateTime> DateAnnulationPaiement
        {
            get { return m_DateAnnulationPaiement; }
            set { m_DateAnnulationPaiement = value; }
        }

        /// <summary>
        /// Null leaves the order unspecified, while true and false both make
        /// HasRestrictionByOrderByDateCreationPaiement return true.
        /// </summary>
        public Nullable<Boolean> OrdeyByDateCreationPaiementDESC
        {
            get { return m_OrdeyByDateCreationPaiementDESC; }
            set { m_OrdeyByDateCreationPaiementDESC = value; }
        }

        /// <summary>
        /// Each search bound is tested on its own by HasRestrictionByDateDebut and
        /// HasRestrictionByDateFin, so a filter can set one bound without the other.
        /// </summary>
        public Nullable<DateTime> DateDebutRecherche
        {
            get { return m_DateDebutRecherche; }
            set { m_DateDebutRecherche = value; }
        }

        public Nullable<DateTime> DateFinRecherche
        {
            get { return m_DateFinRecherche; }
            set { m_DateFinRecherche = value; }
        }

        /// <summary>
        /// Reads and writes m_RechercheParDateCreationPaiement.
        /// </summary>
        public Nullable<Boolean> RechercheParDateDebut
        {
            get { return m_RechercheParDateCreationPaiement; }
            set { m_RechercheParDateCreationPaiement = value; }
        }

        /// <summary>
        /// Reads and writes m_RechercheParDateValidationPaiement.
        /// </summary>
        public Nullable<Boolean> RechercheParDateFin
        {
            get { return m_RechercheParDateValidationPaiement; }
            set { m_RechercheParDateValidationPaiement = value; }
        }

        //------------------------------------------------
        public Boolean HasRestriction()
        {
            // Short-circuit OR: it returns true as soon as one listed check finds a set criterion,
            // and false only when every listed check finds nothing. For example, a filter with
            // only IdClient = 12 stops at the third check and returns true.
            return this.HasRestrictionByIdPaiement() ||
                this.HasRestrictionByIdUserLogiciel() ||
                this.HasRestrictionByIdClient() ||
                this.HasRestrictionByPaiementKey() ||
                this.HasRestrictionByIdPayeur() ||
                this.HasRestrictionByPaiementToken() ||
                this.HasRestrictionByLibelle() ||
                this.HasRestrictionByPaiementStatut() ||
                this.HasRestrictionByMontantTotal() ||
                this.HasRestrictionByMethodePaiement() ||
                this.HasRestrictionByDateCreationPaiement() ||
                this.HasRestrictionByDateReceptionPaiement() ||
                this.HasRestrictionByDateRelancePaiement() ||
                this.HasRestrictionByDateAnnulationPaiement() ||
                this.HasRestrictionByDateDebut() ||
                this.HasRestrictionByDateFin() ||
                this.HasRestrictionByOrderByDateCreationPaiement();
        }


        /// <summary>
        /// Nullable checks report true whenever a value is present, including 0, so IdPaiement = 0
        /// is still a restriction.
        /// </summary>
        public Boolean HasRestrictionByIdPaiement()
        {
            return this.m_IdPaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByPaiementStatut()
        {
            return this.m_PaiementStatut.HasValue ? true : false;
        }

        /// <summary>
        /// A string criterion counts only when it is neither null nor "". A single space is not
        /// empty, so " " does restrict.
        /// </summary>
        public Boolean HasRestrictionByPaiementKey()
        {
            return this.m_PaiementKey != null && this.m_PaiementKey != "" ? true : false;
        }

        public Boolean HasRestrictionByPaiementToken()
        {
            return this.m_PaiementToken != null && this.m_PaiementToken != "" ? true : false;
        }

        public Boolean HasRestrictionByIdPayeur()
        {
            return this.m_IdPayeur != null && this.m_IdPayeur != "" ? true : false;
        }

        public Boolean HasRestrictionByLibelle()
        {
            return this.m_Libelle != null && this.m_Libelle != "" ? true : false;
        }

        public Boolean HasRestrictionByMethodePaiement()
        {
            return this.m_MethodePaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByIdUserLogiciel()
        {
            return this.m_IdUserLogiciel.HasValue ? true : false;
        }

        public Boolean HasRestrictionByIdClient()
        {
            return this.m_IdClient.HasValue ? true : false;
        }

        public Boolean HasRestrictionByMontantTotal()
        {
            return this.m_MontantTotal.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateCreationPaiement()
        {
            return this.m_DateCreationPaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateReceptionPaiement()
        {
            return this.m_DateReceptionPaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateRelancePaiement()
        {
            return this.m_DateRelancePaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateAnnulationPaiement()
        {
            return this.m_DateAnnulationPaiement.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateDebut()
        {
            return this.m_DateDebutRecherche.HasValue ? true : false;
        }

        public Boolean HasRestrictionByDateFin()
        {
            return this.m_DateFinRecherche.HasValue ? true : false;
        }

        public Boolean HasRestrictionByOrderByDateCreationPaiement()
        {
            return this.m_OrdeyByDateCreationPaiementDESC.HasValue ? true : false;
        }
    }


    /// <summary>
    /// List of PaiementBase with first-match lookups. Both methods go through List.Find and return
    /// null when nothing matches.
    /// </summary>
    public class PaiementBaseList : List<PaiementBase>
    {
        public PaiementBaseList()
        {
        }

        public PaiementBaseList(IEnumerable<PaiementBase> collection)
            : base(collection)
        {
        }


        /// <summary>
        /// The argument is Int16, so an id outside -32768 to 32767 cannot be requested through this
        /// method.
        /// </summary>
        public PaiementBase GetById(Int16 id)
        {
            return this.Find(it => it.Id == id);
        }

        /// <summary>
        /// Returns the first payment whose PaiementKey equals key, or null when none does. Entries
        /// later in the list with the same key are never reached.
        /// </summary>
        public PaiementBase GetByPaiementKey(String key)
        {
            return this.Find(it => it.PaiementKey == key);
        }

    }


    /// <summary>
    /// Both members start as fresh empty instances, so a new PaiementDetail has a non-null article
    /// list and address until a setter replaces them.
    /// </summary>
    public class PaiementDetail : PaiementBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<ArticleAcheter> m_LstArticlesAcheter = new List<ArticleAcheter>();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Adresse m_adressefacturation = new Adresse();

        //------------------------------------------------
        public PaiementDetail()
        {
        }


        //------------------------------------------------

        public List<ArticleAcheter> LstArticlesAcheter
        {
            // Returns the held list itself, so adding articles to it changes this payment
            // directly. The setter swaps in the given instance without copying it.
            get { return m_LstArticlesAcheter; }
            set { m_LstArticlesAcheter = value; }
        }

        public Adresse adressefacturation
        {
            get { return m_adressefacturation; }
            set { m_adressefacturation = value; }
        }

    }

    /// <summary>
    /// Same lookups as PaiementBaseList, typed for PaiementDetail so callers get the articles and
    /// address without a cast.
    /// </summary>
    public class PaiementDetailList : List<PaiementDetail>
    {
        public PaiementDetailList()
        {
        }

        public PaiementDetailList(IEnumerable<PaiementDetail> collection)
            : base(collection)
        {
        }


        /// <summary>
        /// First match by Id through List.Find, or null when there is none.
        /// </summary>
        public PaiementDetail GetById(Int16 id)
        {
            return this.Find(it => it.Id == id);
        }

        public PaiementDetail GetByPaiementKey(String key)
        {
            return this.Find(it => it.PaiementKey == key);
        }
    }

}
