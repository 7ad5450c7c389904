/*
 * Defines LigneRapport, a flat record for one line of a report, and LigneRapportList, a list of
 * such lines. The field groups cover rented items and accessories, deliveries, clients,
 * rental-time figures, articles, invoices and accounting entries. One class therefore serves
 * several kinds of line, while TypeLigneRapport stores a short code next to them. Every property
 * reads or writes its backing field directly, and nothing is computed, validated or kept in step
 * here. Whatever fills a line decides which groups are meaningful and must make related values
 * agree.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Unset members keep the C# defaults: null strings and list, zero numbers, DateTime.MinValue
    /// for plain dates, and null for the one nullable date.
    /// </summary>
    public class LigneRapport
    {
        /// <summary>
        /// Only stored; no code here reads it to decide which other fields are filled or to clear
        /// the rest.
        /// </summary>
        private short m_TypeLigneRapport;
        private string m_libelleLigne;
        private string m_RemarqueLigne;
        /// <summary>
        /// These dates are not nullable, so a line built without them reports DateTime.MinValue,
        /// which cannot be told apart from a date deliberately set to that value.
        /// </summary>
        private DateTime m_DateDebutLoc;
        private DateTime m_DateFinLoc;
        //Infos item louer
        private string m_InfosItemLouer;	//Libellé personnalisable de l'item
        //Infos acessoire louer
        private string m_InfosAccessoireLouer;	//Libellé personnalisable de l'accessoire
        //Livraison
        private DateTime m_DateLivraisonAller;
        /// <summary>
        /// The return date is not checked against DateLivraisonAller, so it may precede it.
        /// </summary>
        private DateTime m_DateLivraisonRetour;
        private string m_strItemALivrer;
        private string m_strAccessoireALivrer;
        private string m_strAdresseLivraison;   //Infos adresse de livraison
        private string m_strContactLivraison;   //Infos contact "livraison"
        //Infos client
        private string m_InfosClient;
        /// <summary>
        /// Zero when never assigned; nothing links it to the InfosClient text.
        /// </summary>
        private int m_IdClient;
        private string m_libelleItem;
        /// <summary>
        /// The day counts are independent fields: with a 30-day evaluation period and NbJourLouer
        /// set to 21, NbJourNonLouerLouer stays 0 until someone sets it to 9, and
        /// NbJourTotalPeriodeEvaluation stays 0 unless set to 30.
        /// </summary>
        private decimal m_NbJourLouer;
        private decimal m_NbJourNonLouerLouer;
        private decimal m_NbJourTotalPeriodeEvaluation;
        /// <summary>
        /// Never derived from the day counts; the value assigned is the value returned, whatever
        /// scale the caller uses.
        /// </summary>
        private decimal m_PourcentageTempsLouer;
        /// <summary>
        /// Stored as given; this class holds no rate or formula for it.
        /// </summary>
        private decimal m_ManqueAGagner;
        private string m_LibelleAgence;
        private DateTime m_DatePresenteItemInAgence;
        //Infos article
        private string m_CodeArticle;
        private string m_Designation;
        /// <summary>
        /// Stored on the line but used by no calculation here, so changing it alters no total.
        /// </summary>
        private decimal m_TauxTVA;
        private decimal m_Quantite;
        private decimal m_PourcentageRemise;
        private decimal m_PrixUnitaireHT;
        /// <summary>
        /// Not computed from Quantite, PrixUnitaireHT and PourcentageRemise: a line with quantity 2
        /// and unit price 10 still reads 0 here until a total is assigned.
        /// </summary>
        private decimal m_TotalLigneHT;
        //Infos facture
        private string m_NumFacture;
        private string m_StrClientFacture;
        /// <summary>
        /// Statut and StrStatutFacture are kept separately; changing one does not update the other.
        /// </summary>
        private short m_Statut;
        private string m_StrStatutFacture;
        private decimal m_MontantFactureTTC;
        /// <summary>
        /// Not reduced when payments are added to ReglementListForFacture; it holds whatever
        /// remainder was assigned.
        /// </summary>
        private decimal m_RestantAReglerFacture;
        private DateTime m_DateCreationFacture;
        private DateTime m_DateEcheanceFacture;
        /// <summary>
        /// The only nullable date in the class, so a missing edition date reads as null rather than
        /// DateTime.MinValue.
        /// </summary>
        private DateTime? m_DateEditionFacture;
        private ReglementList m_ReglementListForFacture;
        /// <summary>
        /// Text form of the payments, stored apart from the list; replacing the list does not
        /// rebuild this string.
        /// </summary>
        private string m_StrReglementsForFacture;
        //Infos écriture compta
        private string m_NumEcriture;
        private string m_ReferencePiece;
        private string m_LibelleOperation;
        private string m_CodeComptable;
        /// <summary>
        /// Debit and Credit are separate values; nothing requires one of them to be zero or the
        /// lines of an entry to balance.
        /// </summary>
        private decimal m_Debit;
        private decimal m_Credit;
        private string m_CodeJournal;
        private DateTime m_DateEcriture;
        /// <summary>
        /// Neither total is derived from TotalLigneHT and TauxTVA; both hold only what was
        /// assigned.
        /// </summary>
        private decimal m_TotalLigneTva;
        private decimal m_TotalLigneTTC_A_Respecter;

        public short TypeLigneRapport
        {
            get { return m_TypeLigneRapport; }
            set { m_TypeLigneRapport = value; }
        }
        public string libelleLigne
        {
            get { return m_libelleLigne; }
            set { m_libelleLigne = value; }
        }
        public string RemarqueLigne{
            get => m_RemarqueLigne;
            set => m_RemarqueLigne = value;
        }
        /// <summary>
        /// Rendre dispo les dates de la période en cours d'analyse
        /// </summary>
        public DateTime DateDebutLoc
        {
            get { return m_DateDebutLoc; }
            set { m_DateDebutLoc = value; }
        }
        /// <summary>
        /// DateFinLoc is not compared with DateDebutLoc, so an inverted period is stored as given.
        /// </summary>
        public DateTime DateFinLoc
        {
            get { return m_DateFinLoc; }
            set { m_DateFinLoc = value; }
        }
        /// <summary>
        /// Libellé personnalisable de l'item
        /// </summary>
        public string InfosItemLouer
        {
            get { return m_InfosItemLouer; }
            set { m_InfosItemLouer = value; }
        }
        /// <summary>
        /// Libellé personnalisable de l'accessoire
        /// </summary>
        public string InfosAccessoireLouer
        {
            get { return m_InfosAccessoireLouer; }
            set { m_InfosAccessoireLouer = value; }
        }
        public DateTime DateLivraisonAller
        {
            get { return m_DateLivraisonAller; }
            set { m_DateLivraisonAller = value; }
        }
        public DateTime DateLivraisonRetour
        {
            get { return m_DateLivraisonRetour; }
            set { m_DateLivraisonRetour = value; }
        }
        public string strItemALivrer
        {
            get { return m_strItemALivrer; }
            set { m_strItemALivrer = value; }
        }
        public string strAccessoireALivrer
        {
            get { return m_strAccessoireALivrer; }
            set { m_strAccessoireALivrer = value; }
        }
        /// <summary>
        /// Infos adresse de livraison
        /// </summary>
        public string strAdresseLivraison
        {
            get { return m_strAdresseLivraison; }
            set { m_strAdresseLivraison = value; }
        }
        /// <summary>
        /// Infos contact "livraison"
        /// </summary>
        public string strContactLivraison
        {
            get { return m_strContactLivraison; }
            set { m_strContactLivraison = value; }
        }

        public string InfosClient
        {
            get { return m_InfosClient; }
            set { m_InfosClient = value; }
        }
        public int IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }
        public string LibelleItem
        {
            get { return m_libelleItem; }
            set { m_libelleItem = value; }
        }
        /// <summary>
        /// The block-bodied setter only assigns the field, exactly like the shorter accessors
        /// elsewhere.
        /// </summary>
        public decimal NbJourLouer{
            get => m_NbJourLouer;
            set
            {
                m_NbJourLouer = value;
            }
        }
        public decimal NbJourNonLouerLouer
        {
            get { return m_NbJourNonLouerLouer; }
            set { m_NbJourNonLouerLouer = value; }
        }
        public decimal NbJourTotalPeriodeEvaluation
        {
            get { return m_NbJourTotalPeriodeEvaluation; }
            set { m_NbJourTotalPeriodeEvaluation = value; }
        }
        /// <summary>
        /// Like NbJourLouer, the setter stores the value unchanged; it is not clamped to any range.
        /// </summary>
        public decimal PourcentageTempsLouer{
            get => m_PourcentageTempsLouer;
            set
            {
                m_PourcentageTempsLouer = value;
            }
        }
        /// <summary>
        /// Assigned as is, so negative values are kept.
        /// </summary>
        public decimal ManqueAGagner{
            get => m_ManqueAGagner;
            set
            {
                m_ManqueAGagner = value;
            }
        }
        public string LibelleAgence
        {
            get { return m_LibelleAgence; }
            set { m_LibelleAgence = value; }
        }
        public DateTime DatePresenteItemInAgence
        {
            get { return m_DatePresenteItemInAgence; }
            set { m_DatePresenteItemInAgence = value; }
        }
        public string CodeArticle
        {
            get { return m_CodeArticle; }
            set { m_CodeArticle = value; }
        }
        public string Designation
        {
            get { return m_Designation; }
            set { m_Designation = value; }
        }
        public decimal TauxTVA
        {
            get { return m_TauxTVA; }
            set { m_TauxTVA = value; }
        }
        public decimal Quantite
        {
            get { return m_Quantite; }
            set { m_Quantite = value; }
        }
        public decimal PourcentageRemise
        {
            get { return m_PourcentageRemise; }
            set { m_PourcentageRemise = value; }
        }
        public decimal PrixUnitaireHT
        {
            get { return m_PrixUnitaireHT; }
            set { m_PrixUnitaireHT = value; }
        }
        public decimal TotalLigneHT
        {
            get { return m_TotalLigneHT; }
            set { m_TotalLigneHT = value; }
        }
        public string NumFacture
        {
            get { return m_NumFacture; }
            set { m_NumFacture = value; }
        }
        public string StrClientFacture
        {
            get { return m_StrClientFacture; }
            set { m_StrClientFacture = value; }
        }
        public short Statut
        {
            get { return m_Statut; }
            set { m_Statut = value; }
        }
        public string StrStatutFacture
        {
            get { return m_StrStatutFacture; }
            set { m_StrStatutFacture = value; }
        }
        public decimal MontantFactureTTC
        {
            get { return m_MontantFactureTTC; }
            set { m_MontantFactureTTC = value; }
        }
        public decimal RestantAReglerFacture
        {
            get { return m_RestantAReglerFacture; }
            set { m_RestantAReglerFacture = value; }
        }
        public DateTime DateCreationFacture
        {
            get { return m_DateCreationFacture; }
            set { m_DateCreationFacture = value; }
        }
        public DateTime DateEcheanceFacture
        {
            get { return m_DateEcheanceFacture; }
            set { m_DateEcheanceFacture = value; }
        }
        public DateTime? DateEditionFacture
        {
            get { return m_DateEditionFacture; }
            set { m_DateEditionFacture = value; }
        }
        /// <summary>
        /// Hands out the stored list reference, so payments added through the returned list show up
        /// on this line and on any other line sharing that list.
        /// </summary>
        public ReglementList ReglementListForFacture
        {
            get { return m_ReglementListForFacture; }
            set { m_ReglementListForFacture = value; }
        }
        public string StrReglementsForFacture
        {
            get { return m_StrReglementsForFacture; }
            set { m_StrReglementsForFacture = value; }
        }
        //Écritures diverses
        public string NumEcriture
        {
            get { return m_NumEcriture; }
            set { m_NumEcriture = value; }
        }
        public string ReferencePiece
        {
            get { return m_ReferencePiece; }
            set { m_ReferencePiece = value; }
        }
        public string LibelleOperation
        {
            get { return m_LibelleOperation; }
            set { m_LibelleOperation = value; }
        }
        public string CodeComptable
        {
            get { return m_CodeComptable; }
            set { m_CodeComptable = value; }
        }
        public decimal Debit
        {
            get { return m_Debit; }
            set { m_Debit = value; }
        }
        public decimal Credit
        {
            get { return m_Credit; }
            set { m_Credit = value; }
        }
        public string CodeJournal
        {
            get { return m_CodeJournal; }
            set { m_CodeJournal = value; }
        }
        public DateTime DateEcriture
        {
            get { return m_DateEcriture; }
            set { m_DateEcriture = value; }
        }
        public decimal TotalLigneTva
        {
            get { return m_TotalLigneTva; }
            set { m_TotalLigneTva = value; }
        }
        public decimal TotalLigneTTC_A_Respecter
        {
            get { return m_TotalLigneTTC_A_Respecter; }
            set { m_TotalLigneTTC_A_Respecter = value; }
        }
    }
    /// <summary>
    /// Collection d'objects lignerapport
    /// </summary>
    public class LigneRapportList : List<LigneRapport>
    {
        /// <summary>
        /// Starts empty.
        /// </summary>
        public LigneRapportList()
            : base()
        { }

        /// <summary>
        /// Copies the references from collection into a new list, so the list itself is independent
        /// but each LigneRapport object is shared with the source; a null collection makes the base
        /// constructor throw ArgumentNullException.
        /// </summary>
        public LigneRapportList(IEnumerable<LigneRapport> collection)
            : base(collection)
        { }
    }
}
