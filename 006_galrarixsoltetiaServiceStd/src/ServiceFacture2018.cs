/*
 * Exposes invoicing, accounting, non-billable-period, attached-file and stored-image operations
 * through service interfaces. Nearly every member forwards its arguments unchanged to a static
 * method of a data class (Facture2018Data, FactEnteteData, FactLigneData,
 * PeriodeNonFacturableData, FichierjointData, ImageStoredData) and hands back that method's result
 * untouched. PeriodeNonFacturableHelper is the one class with its own logic: it matches
 * non-billable periods to a rental contract's location and delivery events by site, event or item,
 * and stores the matches on the contract. None of the classes declares fields, so instances hold
 * no state.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using System.Collections.Generic;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Implements every member explicitly, so these methods can only be reached through an
    /// IServiceFacture2018 reference, not through a ServiceFacture2018 variable. Each call maps to
    /// exactly one Facture2018Data method. Nothing here validates, converts or catches anything, so
    /// any exception from the data layer reaches the caller. The meaning of each int result (row
    /// count, id or status) is whatever Facture2018Data defines.
    /// </summary>
    public class ServiceFacture2018 : IServiceFacture2018
    {
        #region Facture 2018 - Table no1 "Fact_Entete_2018"
        /// <summary>
        /// Returns the unfiltered header list exactly as Facture2018Data builds it. No copy or sort
        /// is applied here.
        /// </summary>
        FactEntete2018List IServiceFacture2018.GetFactEntete2018List()
        {
            return Facture2018Data.GetFactEntete2018List();
        }
        /// <summary>
        /// The filter object is passed by reference as received. How a null filter or empty
        /// criteria behave is decided entirely by Facture2018Data.GetFactEntete2018ListByFiltre.
        /// </summary>
        FactEntete2018List IServiceFacture2018.GetFactEntete2018ListByFiltre(FactEntete2018Filtre _filtre)
        {
            return Facture2018Data.GetFactEntete2018ListByFiltre(_filtre);
        }
        int IServiceFacture2018.InsertFactEntete(FactEntete2018 value)
        {
            return Facture2018Data.InsertFactEntete(value);
        }
        int IServiceFacture2018.UpdateFactEntete(FactEntete2018 value)
        {
            return Facture2018Data.UpdateFactEntete(value);
        }
        /// <summary>
        /// Three separate deletion paths exist: by header id here, by invoice number string, and by
        /// master event id. This class adds no cascading of its own, so whether lines, footers or
        /// accounting entries are also removed depends only on the data method called.
        /// </summary>
        int IServiceFacture2018.DeleteFactureByIdEntete(int _idEntete)
        {
            return Facture2018Data.DeleteFactureByIdEntete(_idEntete);
        }
        /// <summary>
        /// The invoice number is a string here, unlike the int invoice number used by
        /// ServiceFactEntete further down. The two services are not interchangeable.
        /// </summary>
        int IServiceFacture2018.DeleteFactureByNumFacture(string _numFacture)
        {
            return Facture2018Data.DeleteFactureByNumFacture(_numFacture);
        }
        int IServiceFacture2018.DeleteFactEnteteByIdMasterEvt(int _idMasterEvt)
        {
            return Facture2018Data.DeleteFactEnteteByIdMasterEvt(_idMasterEvt);
        }
        /// <summary>
        /// Returns the int from Facture2018Data.GetMaxIdEntete without adjustment. Any "+1" or
        /// locking needed to derive a new id is up to the caller.
        /// </summary>
        int IServiceFacture2018.GetMaxIdEntete()
        {
            return Facture2018Data.GetMaxIdEntete();
        }
        #endregion

        #region Facture 2018 - Table no2 "Fact_Ligne_2018"
        /// <summary>
        /// Lines region: the interface members carry a 2018 suffix that the Facture2018Data methods
        /// mostly drop. When tracing a call, search the data class for the shorter name.
        /// </summary>
        FactLigne2018List IServiceFacture2018.GetFactLigne2018List()
        {
            return Facture2018Data.GetFactLigne2018List();
        }
        FactLigne2018List IServiceFacture2018.GetFactLigne2018ListByFiltre(FactLigne2018Filtre _filtre)
        {
            return Facture2018Data.GetFactLigne2018ListByFiltre(_filtre);
        }
        /// <summary>
        /// Maps InsertFactLigne2018 to Facture2018Data.InsertFactLigne.
        /// </summary>
        int IServiceFacture2018.InsertFactLigne2018(FactLigne2018 value)
        {
            return Facture2018Data.InsertFactLigne(value);
        }
        int IServiceFacture2018.UpdateFactLigne2018(FactLigne2018 value)
        {
            return Facture2018Data.UpdateFactLigne(value);
        }
        /// <summary>
        /// Lines can be deleted by parent header id, by event id or by single line id. Each is a
        /// distinct data call, so deleting a header's lines and the header itself takes two calls
        /// from the caller.
        /// </summary>
        int IServiceFacture2018.DeleteFactLigne2018ByIdFactEntete(int _idFactEntete)
        {
            return Facture2018Data.DeleteFactLigneByIdFactEntete(_idFactEntete);
        }
        int IServiceFacture2018.DeleteFactLigne2018ByIdEvenement(int _idEvt)
        {
            return Facture2018Data.DeleteFactLigneByIdEvenement(_idEvt);
        }
        int IServiceFacture2018.DeleteFactLigne2018ById(int _id)
        {
            return Facture2018Data.DeleteFactLigneById(_id);
        }


        /// <summary>
        /// Maps GetMaxIdFactLigne2018 to Facture2018Data.GetMaxIdLigne and returns its int
        /// unchanged.
        /// </summary>
        int IServiceFacture2018.GetMaxIdFactLigne2018()
        {
            return Facture2018Data.GetMaxIdLigne();
        }
        #endregion

        #region Facture 2018 - Table no3 "Fact_Pied_2018"
        /// <summary>
        /// Footer region: same list, filter, insert, update and delete shape as the header region,
        /// with every call forwarded directly.
        /// </summary>
        FactPied2018List IServiceFacture2018.GetFactPied2018List()
        {
            return Facture2018Data.GetFactPied2018List();
        }
        FactPied2018List IServiceFacture2018.GetFactPied2018ListByFiltre(FactPied2018Filtre _filtre)
        {
            return Facture2018Data.GetFactPied2018ListByFiltre(_filtre);
        }
        int IServiceFacture2018.InsertFactPied(FactPied2018 value)
        {
            return Facture2018Data.InsertFactPied(value);
        }
        int IServiceFacture2018.UpdateFactPied(FactPied2018 value)
        {
            return Facture2018Data.UpdateFactPied(value);
        }
        int IServiceFacture2018.DeleteFactPiedByIdFactEntete(int _idFactEntete)
        {
            return Facture2018Data.DeleteFactPiedByIdFactEntete(_idFactEntete);
        }
        /// <summary>
        /// The footer id is taken as a string here, while the other footer members use int header
        /// ids. The string is forwarded with no parsing.
        /// </summary>
        int IServiceFacture2018.DeleteFactPiedById(string _id)
        {
            return Facture2018Data.DeleteFactPiedById(_id);
        }


        int IServiceFacture2018.GetMaxIdPied()
        {
            return Facture2018Data.GetMaxIdPied();
        }
        #endregion

        #region Facture 2018 - Table no4 "Ecriture_Comptable"
        /// <summary>
        /// Accounting-entry region. Entries can be removed by entry number, entry id, invoice
        /// header id or payment id, each through its own data method.
        /// </summary>
        EcritureComptableList IServiceFacture2018.GetEcritureComptableList()
        {
            return Facture2018Data.GetEcritureComptableList();
        }
        EcritureComptableList IServiceFacture2018.GetEcritureComptableListByFiltre(EcritureComptableFiltre _filtre)
        {
            return Facture2018Data.GetEcritureComptableListByFiltre(_filtre);
        }
        int IServiceFacture2018.InsertEcritureComptable(EcritureComptable value)
        {
            return Facture2018Data.InsertEcritureComptable(value);
        }
        int IServiceFacture2018.UpdateEcritureComptable(EcritureComptable value)
        {
            return Facture2018Data.UpdateEcritureComptable(value);
        }
        int IServiceFacture2018.DeleteEcritureComptableByNumEcriture(string _NumEcriture)
        {
            return Facture2018Data.DeleteEcritureComptableByNumEcriture(_NumEcriture);
        }
        int IServiceFacture2018.DeleteEcritureComptableById(int _id)
        {
            return Facture2018Data.DeleteEcritureComptableById(_id);
        }
        /// <summary>
        /// Maps to Facture2018Data.DeleteEcritureComptableByFactEntete, whose name omits "Id".
        /// </summary>
        int IServiceFacture2018.DeleteEcritureComptableByIdFactEntete(int _idFactEntete)
        {
            return Facture2018Data.DeleteEcritureComptableByFactEntete(_idFactEntete); ;
        }
        int IServiceFacture2018.DeleteEcritureComptableByIdReglement(int _idReglement)
        {
            return Facture2018Data.DeleteEcritureComptableByIdReglement(_idReglement);
        }
        int IServiceFacture2018.GetMaxIdEcritureComptable()
        {
            return Facture2018Data.GetMaxIdEcritureComptable();
        }
        #endregion

        #region Facture 2018 - Table no5 "Compteur_Facture"
        /// <summary>
        /// The invoice counter is exposed only through read-by-id and update. This interface offers
        /// no insert, delete or max-id for it.
        /// </summary>
        CompteurFacture IServiceFacture2018.GetCompteurFactureById(int _id)
        {
            return Facture2018Data.GetCompteurFactureById(_id);
        }
        int IServiceFacture2018.UpdateCompteurFacture(CompteurFacture value)
        {
            return Facture2018Data.UpdateCompteurFacture(value);
        }
        #endregion

        #region Facture 2018 - Table no6 "Mode_Reglement"
        /// <summary>
        /// Payment modes use int ids for lookup and delete, but their max id comes back as short
        /// (see GetMaxIdModeReglement).
        /// </summary>
        ModeReglementList IServiceFacture2018.GetModeReglementList()
        {
            return Facture2018Data.GetModeReglementList();
        }
        ModeReglement IServiceFacture2018.GetModeReglementById(int _id)
        {
            return Facture2018Data.GetModeReglementById(_id);
        }
        int IServiceFacture2018.InsertModeReglement(ModeReglement value)
        {
            return Facture2018Data.InsertModeReglement(value);
        }
        int IServiceFacture2018.UpdateModeReglement(ModeReglement value)
        {
            return Facture2018Data.UpdateModeReglement(value);
        }
        int IServiceFacture2018.DeleteModeReglementById(int _id)
        {
            return Facture2018Data.DeleteModeReglementById(_id);
        }

        /// <summary>
        /// Returns short, so a max id above 32767 cannot be represented through this member. Any
        /// arithmetic a caller does on it starts from short.
        /// </summary>
        short IServiceFacture2018.GetMaxIdModeReglement()
        {
            return Facture2018Data.GetMaxIdModeReglement();
        }

        #endregion

        #region Facture 2018 - Table no7 "TauxTva"
        TauxTVAList IServiceFacture2018.GetTauxTVAList()
        {
            return Facture2018Data.GetTauxTVAList();
        }
        /// <summary>
        /// Maps GetTauxTVAById to Facture2018Data.GetTauxTvaById; only the capitalization of "Tva"
        /// differs.
        /// </summary>
        TauxTVA IServiceFacture2018.GetTauxTVAById(int _id)
        {
            return Facture2018Data.GetTauxTvaById(_id);
        }
        int IServiceFacture2018.InsertTauxTva(TauxTVA value)
        {
            return Facture2018Data.InsertTauxTva(value);
        }
        int IServiceFacture2018.UpdateTauxTva(TauxTVA value)
        {
            return Facture2018Data.UpdateTauxTva(value);
        }
        int IServiceFacture2018.DeleteTauxTvaById(int _id)
        {
            return Facture2018Data.DeleteTauxTvaById(_id);
        }
        /// <summary>
        /// VAT rate ids are int for lookup and delete, but the max id is returned as short.
        /// </summary>
        short IServiceFacture2018.GetMaxIdTauxTva()
        {
            return Facture2018Data.GetMaxIdTauxTva();
        }
        #endregion

        #region Facture 2018 - Table no8 "Compte_Comptable"
        /// <summary>
        /// Accounting accounts use short ids consistently for lookup, delete and max id. Callers
        /// holding an int id must narrow it before calling.
        /// </summary>
        CompteComptableList IServiceFacture2018.GetCompteComptableList()
        {
            return Facture2018Data.GetCompteComptableList();
        }
        CompteComptable IServiceFacture2018.GetCompteComptableById(short _id)
        {
            return Facture2018Data.GetCompteComptableById(_id);
        }
        int IServiceFacture2018.InsertCompteComptable(CompteComptable value)
        {
            return Facture2018Data.InsertCompteComptable(value);
        }
        int IServiceFacture2018.UpdateCompteComptable(CompteComptable value)
        {
            return Facture2018Data.UpdateCompteComptable(value);
        }
        int IServiceFacture2018.DeleteCompteComptableById(short _id)
        {
            return Facture2018Data.DeleteCompteComptableById(_id);
        }
        short IServiceFacture2018.GetMaxIdCompteComptable()
        {
            return Facture2018Data.GetMaxIdCompteComptable();
        }
        #endregion

        #region Facture 2018 - Table no9 "Journal_Comptable"
        /// <summary>
        /// Accounting journals follow the same short-id pattern as accounting accounts.
        /// </summary>
        JournalComptableList IServiceFacture2018.GetJournalComptableList()
        {
            return Facture2018Data.GetJournalComptableList();
        }
        JournalComptable IServiceFacture2018.GetJournalComptableById(short _id)
        {
            return Facture2018Data.GetJournalComptableById(_id);
        }
        int IServiceFacture2018.InsertJournalComptable(JournalComptable value)
        {
            return Facture2018Data.InsertJournalComptable(value);
        }
        int IServiceFacture2018.UpdateJournalComptable(JournalComptable value)
        {
            return Facture2018Data.UpdateJournalComptable(value);
        }
        int IServiceFacture2018.DeleteJournalComptableById(short _id)
        {
            return Facture2018Data.DeleteJournalComptableById(_id);
        }
        short IServiceFacture2018.GetMaxIdJournalComptable()
        {
            return Facture2018Data.GetMaxIdJournalComptable();
        }
        #endregion

        #region Facture 2018 - Table no10 "Famille_Comptable"
        /// <summary>
        /// Accounting families take int ids for lookup and delete, yet GetMaxIdFamilleComptable
        /// returns short.
        /// </summary>
        FamilleComptableList IServiceFacture2018.GetFamilleComptableList()
        {
            return Facture2018Data.GetFamilleComptableList();
        }
        FamilleComptable IServiceFacture2018.GetFamilleComptableById(int _id)
        {
            return Facture2018Data.GetFamilleComptableById(_id);
        }
        int IServiceFacture2018.InsertFamilleComptable(FamilleComptable value)
        {
            return Facture2018Data.InsertFamilleComptable(value);
        }
        int IServiceFacture2018.UpdateFamilleComptable(FamilleComptable value)
        {
            return Facture2018Data.UpdateFamilleComptable(value);
        }
        int IServiceFacture2018.DeleteFamilleComptableById(int _id)
        {
            return Facture2018Data.DeleteFamilleComptableById(_id);
        }
        short IServiceFacture2018.GetMaxIdFamilleComptable()
        {
            return Facture2018Data.GetMaxIdFamilleComptable();
        }
        #endregion

        #region "Facture_2018 - Table no12 - 'Article_Comptable'
        /// <summary>
        /// The visibility flag is passed straight through. Whether true restricts the list to
        /// non-hidden articles is decided in Facture2018Data, not here.
        /// </summary>
        ArticleComptableList IServiceFacture2018.GetArticleComptableList(bool uniquementArticleNonMasquer)
        {
            return Facture2018Data.GetArticleComptableList(uniquementArticleNonMasquer);
        }

        ArticleComptable IServiceFacture2018.GetArticleComptableById(int _id)
        {
            return Facture2018Data.GetArticleComptableById(_id);
        }

        /// <summary>
        /// Looks up an article by its string code rather than its numeric id. What comes back for
        /// an unknown code is defined by the data layer.
        /// </summary>
        ArticleComptable IServiceFacture2018.GetArticleComptableByCodeArticle(string _code)
        {
            return Facture2018Data.GetArticleComptableByCodeArticle(_code);
        }

        /// <summary>
        /// Despite the singular-looking name, returns a list, forwarding to
        /// Facture2018Data.GetArticleComptableListByFiltre.
        /// </summary>
        ArticleComptableList IServiceFacture2018.GetArticleComptableByFiltre(ArticleComptableFiltre _f)
        {
            return Facture2018Data.GetArticleComptableListByFiltre(_f);
        }

        int IServiceFacture2018.InsertArticleComptable(ArticleComptable value)
        {
            return Facture2018Data.InsertArticleComptable(value);
        }

        int IServiceFacture2018.UpdateArticleComptable(ArticleComptable value)
        {
            return Facture2018Data.UpdateArticleComptable(value);
        }

        /// <summary>
        /// The three arguments share one type and are forwarded by position as rental line,
        /// delivery line and insurance line articles. Swapping two at the call site still compiles
        /// but passes the wrong article to the data method.
        /// </summary>
        int IServiceFacture2018.UpdateArticleComptableForContratLoc(ArticleComptable artForLigneLoc, ArticleComptable artForLigneLivr, ArticleComptable artForLigneAssurance)
        {
            return Facture2018Data.UpdateArticleComptableForContratLoc(artForLigneLoc, artForLigneLivr, artForLigneAssurance);
        }

        /// <summary>
        /// The default-article reset, link reset and masking for a deleted item are separate calls
        /// keyed by an item id. No ordering between them is enforced in this class.
        /// </summary>
        int IServiceFacture2018.ResetArticleParDefautForFactAutoItemLier(int _idItemLier)
        {
            return Facture2018Data.ResetArticleParDefautForFactAutoItemLier(_idItemLier);
        }

        int IServiceFacture2018.ResetLaisonArticleItem(int _idItem)
        {
            return Facture2018Data.ResetLaisonArticleItem(_idItem);
        }

        int IServiceFacture2018.MasqueArticleForDeletedItem(int _idItem)
        {
            return Facture2018Data.MasqueArticleForDeletedItem(_idItem);
        }

        int IServiceFacture2018.DeleteArticleComptableById(int _id)
        {
            return Facture2018Data.DeleteArticleComptableById(_id);
        }

        int IServiceFacture2018.GetMaxIdArticleComptable()
        {
            return Facture2018Data.GetMaxIdArticleComptable();
        }
        #endregion

        #region Facture 2018 - Table no13 "Ligne_Contrat"
        /// <summary>
        /// Contract-line region, with deletion available by line id, invoice header id or master
        /// event id.
        /// </summary>
        LigneContratList IServiceFacture2018.GetLigneContratList()
        {
            return Facture2018Data.GetLigneContratList();
        }
        LigneContratList IServiceFacture2018.GetLigneContratListByFiltre(LigneContratFiltre _filtre)
        {
            return Facture2018Data.GetLigneContratListByFiltre(_filtre);
        }
        int IServiceFacture2018.InsertLigneContrat(LigneContrat value)
        {
            return Facture2018Data.InsertLigneContrat(value);
        }
        int IServiceFacture2018.UpdateLigneContrat(LigneContrat value)
        {
            return Facture2018Data.UpdateLigneContrat(value);
        }
        /// <summary>
        /// Both parameters are int and are forwarded by position. Passing the header number first
        /// and the master event id second would compile but target the wrong rows.
        /// </summary>
        int IServiceFacture2018.UpdateNumEnteteForLigneContrat(int idMasterEvt, int numEntete)
        {
            return Facture2018Data.UpdateNumEnteteForLigneContrat(idMasterEvt, numEntete);
        }

        int IServiceFacture2018.DeleteLigneContratById(int _id)
        {
            return Facture2018Data.DeleteLigneContratById(_id);
        }
        int IServiceFacture2018.DeleteLigneContratByIdFactEntete(int _idFactEntete)
        {
            return Facture2018Data.DeleteLigneContratByIdFactEntete(_idFactEntete);
        }
        int IServiceFacture2018.DeleteLigneContratByIdMasterEvt(int _idMasterEvt)
        {
            return Facture2018Data.DeleteLigneContratByIdMasterEvt(_idMasterEvt);
        }
        int IServiceFacture2018.GetMaxIdLigneContrat()
        {
            return Facture2018Data.GetMaxIdLigneContrat();
        }
        #endregion

        #region Facture 2018 - Table no14 "Reglement"
        /// <summary>
        /// Payment region. Payments are the key that DeleteEcritureComptableByIdReglement uses to
        /// remove accounting entries, but this region does not call it.
        /// </summary>
        ReglementList IServiceFacture2018.GetReglementList()
        {
            return Facture2018Data.GetReglementList();
        }

        ReglementList IServiceFacture2018.GetReglementListByFiltre(ReglementFiltre _f)
        {
            return Facture2018Data.GetReglementListByFiltre(_f);
        }
        Reglement IServiceFacture2018.GetReglementById(int _id)
        {
            return Facture2018Data.GetReglementById(_id);
        }
        int IServiceFacture2018.InsertReglement(Reglement value)
        {
            return Facture2018Data.InsertReglement(value);
        }
        int IServiceFacture2018.UpdateReglement(Reglement value)
        {
            return Facture2018Data.UpdateReglement(value);
        }
        int IServiceFacture2018.DeleteReglementById(int _id)
        {
            return Facture2018Data.DeleteReglementById(_id);
        }
        int IServiceFacture2018.GetMaxIdReglement()
        {
            return Facture2018Data.GetMaxIdReglement();
        }
        #endregion

        #region Facture 2018 - Table no15 "Exercice_Comptable"
        /// <summary>
        /// Accounting-period region: this interface exposes list, filter, lookup, insert, update
        /// and delete, with no max-id member.
        /// </summary>
        ExerciceComptableList IServiceFacture2018.GetExerciceComptableList()
        {
            return Facture2018Data.GetExerciceComptableList();
        }

        ExerciceComptableList IServiceFacture2018.GetExerciceComptableListByFiltre(ExerciceComptableFiltre _f)
        {
            return Facture2018Data.GetExerciceComptableListByFiltre(_f);
        }

        ExerciceComptable IServiceFacture2018.GetExerciceComptableById(int _id)
        {
            return Facture2018Data.GetExerciceComptableById(_id);
        }

        int IServiceFacture2018.InsertExerciceComptable(ExerciceComptable value)
        {
            return Facture2018Data.InsertExerciceComptable(value);
        }
        int IServiceFacture2018.UpdateExerciceComptable(ExerciceComptable value)
        {
            return Facture2018Data.UpdateExerciceComptable(value);
        }
        int IServiceFacture2018.DeleteExerciceComptableById(int _id)
        {
            return Facture2018Data.DeleteExerciceComptableById(_id);
        }
        #endregion
    }


    /// <summary>
    /// Holds only methods and no fields, so one instance can serve any number of contracts. Its
    /// results depend on the arguments alone, apart from writing into the contract passed in.
    /// </summary>
    public class PeriodeNonFacturableHelper
    {
        /// <summary>
        /// Recherche dans les périodes non facturables si il en est une en rapport avec les evenements du contrat de location
        /// </summary>
        public bool CherchePresencePeriodeNonFacturerPourContratLoc(ContratLocation _contrat, PeriodeNonFacturableList _lstPeriode)
        {
            // *** Evenement Loc ***
            _contrat.lstPeriodeNonFacturableImpactantLoc = GetPeriodeNonFacturablepourEvt(_contrat.Location, _lstPeriode, _contrat.ListItemLouer);

            // *** Evenement Livr ***
            _contrat.lstPeriodeNonFacturableImpactantLivr = GetPeriodeNonFacturablepourEvt(_contrat.Livraison, _lstPeriode, _contrat.ListItemALivrer);

            // The matches are delivered through the contract's two period lists, which are
            // replaced with new list instances on every call. The method always returns true once
            // it gets this far, so the return value cannot tell whether any period matched;
            // callers must inspect the lists. A null contract raises NullReferenceException before
            // this point.
            return true;
        }

        /// <summary>
        /// Collects the periods that concern one event, judging each period by the first of its
        /// site, event or item ids that is positive. The attached items list matters only for
        /// item-based periods, but it must still be non-empty for any period to be returned.
        /// </summary>
        public PeriodeNonFacturableList GetPeriodeNonFacturablepourEvt(Evenement _evt, PeriodeNonFacturableList _lstPeriode, List<Item> _lstItemAttacher)
        {
            // A fresh list is built on every call, so the result is never null and never shared
            // with the input list.
            PeriodeNonFacturableList listPeriodeRetour = new PeriodeNonFacturableList();

            // When any guard fails (null or non-positive event id, null or empty period list, null
            // or empty item list), the empty list is returned. An event with no attached items
            // therefore gets no periods, even where a site or event match would otherwise apply.
            if (_evt != null
                && _evt.IdEvenement > 0
                && _lstPeriode != null && _lstPeriode.Count > 0
                && _lstItemAttacher != null && _lstItemAttacher.Count > 0)
            {
                // Input order is kept in the output, and a period present twice in the input is
                // added twice.
                foreach (PeriodeNonFacturable periode in _lstPeriode)
                {
                    // *** Chantier ***
                    if (periode.IdChantier > 0)
                    {
                        // A positive site id decides the match on its own, and the event and item
                        // ids are not examined. For example, a period with IdChantier 4 and IdEvt
                        // 10, checked against an event with IdChantier 7 and IdEvenement 10, is
                        // not added. An event whose IdChantier is 0 can never match a site-based
                        // period.
                        if (periode.IdChantier == _evt.IdChantier)
                        {
                            listPeriodeRetour.Add(periode);
                        }
                    }

                    // *** Evenement ***
                    else if (periode.IdEvt > 0)
                    {
                        // Reached only when the period's site id is zero or negative. The period
                        // is added when its IdEvt equals the event's own id.
                        if (periode.IdEvt == _evt.IdEvenement)
                        {
                            listPeriodeRetour.Add(periode);
                        }
                    }

                    // *** Item ***
                    else if (periode.IdItem > 0)
                    {
                        // Reached only when both the site and event ids are zero or negative. A
                        // period whose three ids are all zero or negative is never added.
                        foreach (Item item in _lstItemAttacher)
                        {
                            if (periode.IdItem == item.IdItem)
                            {
                                listPeriodeRetour.Add(periode);
                                // Stops scanning items after the first match, so a period is added
                                // once even if several attached items share its IdItem.
                                break;
                            }
                        }
                    }
                }
            }
            // Holds the matches in input order, or is empty when nothing matched or the guard
            // failed.
            return listPeriodeRetour;
        }
    }


    /// <summary>
    /// Header service over FactEnteteData. Its members are also explicit interface implementations,
    /// reachable only through IServiceFactEntete.
    /// </summary>
    public class ServiceFactEntete:IServiceFactEntete

    {
        #region IServiceFactEntete

        int IServiceFactEntete.InsertFactEnTete(FactEntete _FactEnTete)
        {
             return FactEnteteData.Insert(_FactEnTete);
        }

       FactEnteteList IServiceFactEntete.GetFactEnTeteList()
        {
            return FactEnteteData.GetFactEnteteList();
        }

      /// <summary>
      /// The invoice number here is an int, whereas ServiceFacture2018 deletes by a string invoice
      /// number. The value is forwarded as received.
      /// </summary>
      FactEntete IServiceFactEntete.GetFactEnTeteByNumFacture(int _numFacture)
        {
            return FactEnteteData.GetFactEnteteByNumFacture(_numFacture);
        }

      /// <summary>
      /// Returns a single header for a filter, not a list. Which header is chosen when several
      /// match, and what comes back when none does, is defined in FactEnteteData.
      /// </summary>
      FactEntete IServiceFactEntete.GetFactEnTeteByFiltre(FactEnteteFiltre _f)
        {
            return FactEnteteData.GetFactEnteteByFiltre(_f);
        }

      int IServiceFactEntete.UpdateFactEnTete(FactEntete _FactEntete)
        {
            return FactEnteteData.Update(_FactEntete);
        }


      /// <summary>
      /// Takes the whole header object rather than an id. Which of its fields FactEnteteData uses
      /// to find the row is decided there.
      /// </summary>
      int IServiceFactEntete.DeleteFactEnTete(FactEntete _FactEntete)
        {
            return FactEnteteData.Delete(_FactEntete);
        }

      int IServiceFactEntete.GetMaxId()
        {
            return FactEnteteData.GetMaxId();
        }

        #endregion
    }

    /// <summary>
    /// Line service over FactLigneData, forwarding each call one-to-one like the header service.
    /// </summary>
    public class ServiceFactLigne : IServiceFactLigne

    {
        #region IServiceFactLigne

        int IServiceFactLigne.InsertFactLigne(FactLigne _FactLigne)
        {
            return FactLigneData.Insert(_FactLigne);
        }

        FactLigneList IServiceFactLigne.GetFactLigneList()
        {
            return FactLigneData.GetFactLigneList();
        }

        /// <summary>
        /// Fetches the lines of one invoice by its int number. A single line is fetched separately
        /// by its line number.
        /// </summary>
        FactLigneList IServiceFactLigne.GetFactLigneListByNumFacture(int _numFacture)
        {
            return FactLigneData.GetFactLigneListByNumFacture(_numFacture);
        }

        FactLigne IServiceFactLigne.GetFactLigneByNumLigne(int _numLigne)
        {
            return FactLigneData.GetFactLigneByNumLigne(_numLigne);
        }

        int IServiceFactLigne.UpdateFactLigne(FactLigne _FactLigne)
        {
            return FactLigneData.Update(_FactLigne);
        }


        int IServiceFactLigne.DeleteFactLigne(FactLigne _FactLigne)
        {
            return FactLigneData.Delete(_FactLigne);
        }

        int IServiceFactLigne.GetMaxId()
        {
            return FactLigneData.GetMaxId();
        }

        #endregion
    }

    /// <summary>
    /// Non-billable-period service over PeriodeNonFacturableData. Its list method returns the same
    /// PeriodeNonFacturableList type that PeriodeNonFacturableHelper takes as input.
    /// </summary>
    public class ServicePeriodeNonFacturable : IServicePeriodeNonFacturable

    {
        #region IServicePeriodeNonFacturable

        int IServicePeriodeNonFacturable.InsertPeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable)
        {
            return PeriodeNonFacturableData.Insert(_PeriodeNonFacturable);
        }

        /// <summary>
        /// Although the member name does not say so, a filter is always required and is forwarded
        /// to GetPeriodeNonFacturableListByFiltre.
        /// </summary>
        PeriodeNonFacturableList IServicePeriodeNonFacturable.GetPeriodeNonFacturableList(PeriodeNonFacturableFiltre _filtre)
        {
            return PeriodeNonFacturableData.GetPeriodeNonFacturableListByFiltre(_filtre);
        }

        PeriodeNonFacturable IServicePeriodeNonFacturable.GetPeriodeNonFacturableByIdPeriode(int _idPeriodeNonFacturable)
        {
            return PeriodeNonFacturableData.GetPeriodeNonFacturableByIdPeriode(_idPeriodeNonFacturable);
        }

        int IServicePeriodeNonFacturable.UpdatePeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable)
        {
            return PeriodeNonFacturableData.Update(_PeriodeNonFacturable);
        }


        int IServicePeriodeNonFacturable.DeletePeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable)
        {
            return PeriodeNonFacturableData.Delete(_PeriodeNonFacturable);
        }

        /// <summary>
        /// Deletes the periods tied to one event id through PeriodeNonFacturableData.DeleteByIdEvt,
        /// alongside the object-based delete above.
        /// </summary>
        int IServicePeriodeNonFacturable.DeletePeriodeNonFacturableByIdEvt(int _idEvt)
        {
            return PeriodeNonFacturableData.DeleteByIdEvt(_idEvt);
        }

        int IServicePeriodeNonFacturable.GetMaxId()
        {
            return PeriodeNonFacturableData.GetMaxId();
        }

        #endregion
    }

    /// <summary>
    /// Attached-file service over FichierjointData, offering two filtered listing variants plus two
    /// connection-string setters.
    /// </summary>
    public class ServiceFichierJoint : IServiceFichierJoint

    {
        #region IServicefichierJoint

        int IServiceFichierJoint.InsertFichierJoint(FichierJoint _FichierJoint)
        {
            return FichierjointData.Insert(_FichierJoint);
        }

        FichierJointList IServiceFichierJoint.GetFichierJointListByFiltre(FichierJointFiltre _filtre)
        {
            return FichierjointData.GetfichierjointListByFiltre(_filtre);
        }

        /// <summary>
        /// Differs from GetFichierJointListByFiltre only in the data method it calls. Which columns
        /// each variant loads is decided in FichierjointData.
        /// </summary>
        FichierJointList IServiceFichierJoint.GetFichierJointListWithoutFileContentByFiltre(FichierJointFiltre _filtre)
        {
            return FichierjointData.GetfichierjointListWithoutFileContentByFiltre(_filtre);
        }

        FichierJoint IServiceFichierJoint.GetFichierJointById(int _idFichierJoint)
        {
            return FichierjointData.GetfichierjointById(_idFichierJoint);
        }

        int IServiceFichierJoint.UpdateFichierJoint(FichierJoint _FichierJoint)
        {
            return FichierjointData.Update(_FichierJoint);
        }


        int IServiceFichierJoint.DeleteFichierJoint(FichierJoint _FichierJoint)
        {
            return FichierjointData.Delete(_FichierJoint);
        }

        int IServiceFichierJoint.GetMaxId()
        {
            return FichierjointData.GetMaxId();
        }

        /// <summary>
        /// Forwards the connection string, master host and writable flag in the same order. The
        /// bool result is whatever FichierjointData reports.
        /// </summary>
        bool IServiceFichierJoint.DefinitConnectionStringWWW_FichierJoint_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb,bool _estMasterWritable)
        {
            return FichierjointData.DefinitConnectionStringWWW_FichierJoint_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb,_estMasterWritable);
        }

        /// <summary>
        /// Same three arguments as the principal setter, forwarded to FichierjointData's
        /// secondary-connection method.
        /// </summary>
        bool IServiceFichierJoint.DefinitConnectionStringWWW_FichierJoint_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            return FichierjointData.DefinitConnectionStringWWW_FichoerJoint_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
        }

        #endregion
    }

    /// <summary>
    /// Stored-image service over ImageStoredData, with the same shape as the attached-file service,
    /// including the two connection-string setters.
    /// </summary>
    public class ServiceImageStored : IServiceImageStored

    {
        #region IService ImageStored

        int IServiceImageStored.InsertImageStored(ImageStored _ImageStored)
        {
            return ImageStoredData.Insert(_ImageStored);
        }

        ImageStoredList IServiceImageStored.GetImageStoredList(ImageStoredFiltre _filtre)
        {
            return ImageStoredData.GetImageStoredListByFiltre(_filtre);
        }

        /// <summary>
        /// Maps GetImageStoredByIdImageStored to ImageStoredData.GetImageStoredByIdImage.
        /// </summary>
        ImageStored IServiceImageStored.GetImageStoredByIdImageStored(int _idImageStored)
        {
            return ImageStoredData.GetImageStoredByIdImage(_idImageStored);
        }

        int IServiceImageStored.UpdateImageStored(ImageStored _ImageStored)
        {
            return ImageStoredData.Update(_ImageStored);
        }


        int IServiceImageStored.DeleteImageStored(ImageStored _ImageStored)
        {
            return ImageStoredData.Delete(_ImageStored);
        }

        int IServiceImageStored.GetMaxId()
        {
            return ImageStoredData.GetMaxId();
        }

        /// <summary>
        /// Forwards the three connection arguments unchanged to ImageStoredData's principal-image
        /// setter and returns its bool.
        /// </summary>
        bool IServiceImageStored.DefinitConnectionStringWWW_Image_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            return ImageStoredData.DefinitConnectionStringWWW_image_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb,_estMasterWritable);
        }

        bool IServiceImageStored.DefinitConnectionStringWWW_Image_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            return ImageStoredData.DefinitConnectionStringWWW_Image_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
        }

        #endregion
    }
}
