/*
 * Declares one contract over the 2018-suffixed records and their accounting tables: FactEntete2018
 * headers, FactLigne2018 lines, FactPied2018 footers, EcritureComptable entries, a
 * CompteurFacture, reference tables from ModeReglement to ArticleComptable, and LigneContrat,
 * Reglement and ExerciceComptable records. Most sections repeat one pattern: a full list, a
 * filtered list, insert and update by value, deletes by key and a maximum-id query.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceFacture2018
    {

        /************** Entéte de facture **************/

        FactEntete2018List GetFactEntete2018List();
        /// <summary>
        /// Headers are reached only through the full list above or a FactEntete2018Filtre, because
        /// no single-record getter is declared for them.
        /// </summary>
        FactEntete2018List GetFactEntete2018ListByFiltre(FactEntete2018Filtre _filtre);
        int InsertFactEntete(FactEntete2018 value);
        int UpdateFactEntete(FactEntete2018 value);
        /// <summary>
        /// Headers can be removed by int idEntete, by string numFacture or by idMasterEvt;
        /// numFacture is a string here, while IServiceFactEntete keys it by int.
        /// </summary>
        int DeleteFactureByIdEntete(int _idEntete);
        int DeleteFactureByNumFacture(string _numFacture);
        int DeleteFactEnteteByIdMasterEvt(int _idMasterEvt);
        int GetMaxIdEntete();

        /************** Ligne de facture **************/

        FactLigne2018List GetFactLigne2018List();
        FactLigne2018List GetFactLigne2018ListByFiltre(FactLigne2018Filtre _filtre);
        int InsertFactLigne2018(FactLigne2018 value);
        int UpdateFactLigne2018(FactLigne2018 value);
        /// <summary>
        /// Lines can be deleted per header id, per idEvt or singly by id, so clearing one header's
        /// lines does not require looking up each line first.
        /// </summary>
        int DeleteFactLigne2018ByIdFactEntete(int _idFactEntete);
        int DeleteFactLigne2018ByIdEvenement(int _idEvt);
        int DeleteFactLigne2018ById(int _id);
        int GetMaxIdFactLigne2018();

        /************** Pied de page de facture **************/

        FactPied2018List GetFactPied2018List();
        FactPied2018List GetFactPied2018ListByFiltre(FactPied2018Filtre _filtre);
        int InsertFactPied(FactPied2018 value);
        int UpdateFactPied(FactPied2018 value);
        int DeleteFactPiedByIdFactEntete(int _idFactEntete);
        /// <summary>
        /// Takes a string id, while the other footer and line deletes take int keys.
        /// </summary>
        int DeleteFactPiedById(string _id);
        int GetMaxIdPied();

        /************** Ecritures comptable **************/

        EcritureComptableList GetEcritureComptableList();
        EcritureComptableList GetEcritureComptableListByFiltre(EcritureComptableFiltre _filtre);
        int InsertEcritureComptable(EcritureComptable value);
        int UpdateEcritureComptable(EcritureComptable value);
        int DeleteEcritureComptableByNumEcriture(string _NumEcriture);
        int DeleteEcritureComptableById(int _id);
        int DeleteEcritureComptableByIdFactEntete(int _idFactEntete);
        int DeleteEcritureComptableByIdReglement(int _idReglement);
        int GetMaxIdEcritureComptable();

        /************** Compteurs **************/

        CompteurFacture GetCompteurFactureById(int _id);
        /// <summary>
        /// The counter section declares only a getter by id and this update, with no insert, delete
        /// or maximum-id member.
        /// </summary>
        int UpdateCompteurFacture(CompteurFacture value);


        /************** Modes de règlement **************/

        ModeReglementList GetModeReglementList();
        ModeReglement GetModeReglementById(int _id);
        int InsertModeReglement(ModeReglement value);
        int UpdateModeReglement(ModeReglement value);
        int DeleteModeReglementById(int _id);
        /// <summary>
        /// The maximum-id queries for ModeReglement, TauxTVA, CompteComptable, JournalComptable and
        /// FamilleComptable return short, even where the matching getters take an int id.
        /// </summary>
        short GetMaxIdModeReglement();

        /************** Taux de TVA **************/
        
        TauxTVAList GetTauxTVAList();
        TauxTVA GetTauxTVAById(int _id);
        int InsertTauxTva(TauxTVA value);
        int UpdateTauxTva(TauxTVA value);
        int DeleteTauxTvaById(int _id);
        short GetMaxIdTauxTva();


        /************** Comptes comptables **************/

        CompteComptableList GetCompteComptableList();
        /// <summary>
        /// CompteComptable and JournalComptable use short ids in their getters and deletes, unlike
        /// the int-keyed tables above.
        /// </summary>
        CompteComptable GetCompteComptableById(short _id);
        int InsertCompteComptable(CompteComptable value);
        int UpdateCompteComptable(CompteComptable value);
        int DeleteCompteComptableById(short _id);
        short GetMaxIdCompteComptable();

        /************** Journaux comptables **************/

        JournalComptableList GetJournalComptableList();
        JournalComptable GetJournalComptableById(short _id);
        int InsertJournalComptable(JournalComptable value);
        int UpdateJournalComptable(JournalComptable value);
        int DeleteJournalComptableById(short _id);
        short GetMaxIdJournalComptable();


        /************** Familles comptables **************/

        FamilleComptableList GetFamilleComptableList();
        FamilleComptable GetFamilleComptableById(int _id);
        int InsertFamilleComptable(FamilleComptable value);
        int UpdateFamilleComptable(FamilleComptable value);
        int DeleteFamilleComptableById(int _id);
        short GetMaxIdFamilleComptable();

        /************** Articles comptables **************/

        ArticleComptableList GetArticleComptableList(bool uniquementArticleNonMasquer);
        /// <summary>
        /// Articles are looked up by ArticleComptableFiltre, by int id or by string code; the
        /// unfiltered list above takes the bool uniquementArticleNonMasquer as its only argument.
        /// </summary>
        ArticleComptableList GetArticleComptableByFiltre(ArticleComptableFiltre _f);
        ArticleComptable GetArticleComptableById(int _id);
        ArticleComptable GetArticleComptableByCodeArticle(string _code);
        int InsertArticleComptable(ArticleComptable value);
        int UpdateArticleComptable(ArticleComptable value);
        /// <summary>
        /// Takes three ArticleComptable values in one call, artForLigneLoc, artForLigneLivr and
        /// artForLigneAssurance, and returns a single int.
        /// </summary>
        int UpdateArticleComptableForContratLoc(ArticleComptable artForLigneLoc, ArticleComptable artForLigneLivr, ArticleComptable artForLigneAssurance);
        int ResetArticleParDefautForFactAutoItemLier(int _idItemLier);
        int ResetLaisonArticleItem(int _idItem);
        int MasqueArticleForDeletedItem(int _idItem);
        int DeleteArticleComptableById(int _id);
        int GetMaxIdArticleComptable();

        /************** Ligne de contrat de location **************/

        LigneContratList GetLigneContratList();
        LigneContratList GetLigneContratListByFiltre(LigneContratFiltre _filtre);
        int InsertLigneContrat(LigneContrat value);
        int UpdateLigneContrat(LigneContrat value);
        int UpdateNumEnteteForLigneContrat(int idMasterEvt, int numEntete);
        int DeleteLigneContratByIdFactEntete(int _idFactEntete);
        int DeleteLigneContratByIdMasterEvt(int _idMasterEvt);
        int DeleteLigneContratById(int _id);
        int GetMaxIdLigneContrat();

        /************** Règlements **************/

        ReglementList GetReglementList();
        ReglementList GetReglementListByFiltre(ReglementFiltre _f);
        Reglement GetReglementById(int _id);
        int InsertReglement(Reglement value);
        int UpdateReglement(Reglement value);
        int DeleteReglementById(int _id);
        int GetMaxIdReglement();

        /************** Exercices comptable **************/

        ExerciceComptableList GetExerciceComptableList();
        ExerciceComptableList GetExerciceComptableListByFiltre(ExerciceComptableFiltre _f);
        ExerciceComptable GetExerciceComptableById(int _id);
        int InsertExerciceComptable(ExerciceComptable value);
        int UpdateExerciceComptable(ExerciceComptable value);
        /// <summary>
        /// No maximum-id query is declared for ExerciceComptable, unlike every other section here
        /// that has an insert.
        /// </summary>
        int DeleteExerciceComptableById(int _id);
    }
}
