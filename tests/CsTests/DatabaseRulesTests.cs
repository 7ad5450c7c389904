/*
 * Runs the contract, invoice, tarification, search and stock rules against the test database
 * supplied by the TestDatabase class fixture. xUnit creates that fixture once and hands it to the
 * constructor for every test of the class. Rows are seeded with db.Exec, whose return value the
 * tests use as the id of the inserted row. The data classes are then called with
 * TestDatabase.Complete as their connection string. Most contract tests start from MasterForfait,
 * which builds the contract in memory through ServiceStdRulesTests.Contrat. They pass it to
 * ContratLocation2018Helper.PreparePrintableContratLoc and read the totals from the returned
 * RapportData or from the master contract itself.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using galrarix.soltetia.DataStd;
using galrarix.soltetia.ServiceStd;
using MySql.Data.MySqlClient;
using Xunit;

namespace galrarix.soltetia.Tests
{
    /// <summary>
    /// Rules of the 006 helpers and of 004's data access that need the test database. One class, so
    /// these tests run one after another on the one database.
    /// </summary>
    public class DatabaseRulesTests : IClassFixture<TestDatabase>
    {
        private readonly TestDatabase db;

        public DatabaseRulesTests(TestDatabase fixture)
        {
            db = fixture;
        }

        /// <summary>
        /// One contract: a flat total of 100 HT over three items at 20 % VAT, 5 % insurance, a
        /// manual reduction of 10, an advance of 30, arrhes of 10 and a caution of 500.
        /// </summary>
        private static MasterContratLocation MasterForfait(int num)
        {
            // The contract runs from Monday 2 March 08:00 to Thursday 5 March 08:00, three full
            // days at Contrat's default frequency.
            ContratLocation c = ServiceStdRulesTests.Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 5, 8, 0, 0));
            // The same number serves as the event, the master rental and the master contract. A
            // test can then read back what preparation stored under that number, as the invoice
            // test does with 502.
            c.Location.IdEvenement = num;
            c.Location.IdMasterLocation = num;
            // Auto flat mode with TotalFixeHT 100 gives the flat total of 100 that the item lines
            // share.
            c.Tarification_2018.ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoForfait;
            c.Tarification_2018.IdTarificationAuto_Loc = 1;
            Tarification t = c.Tarification_2018.TarificationLocationAuto;
            t.TypeTotal = 1;
            t.TotalFixeHT = 100m;
            t.TauxTVA = 20m;
            t.TauxAssurance = 5m;
            // With the item's own insurance turned off, the 5 % comes from the tariff: 5 % of the
            // 100 flat total is the 5 added to the totals.
            t.UseAssuranceDefinieInFicheItem = false;
            c.ListItemLouer = new List<Item> { new Item { IdItem = 1, Libelle = "Nacelle" }, new Item { IdItem = 2, Libelle = "Groupe" }, new Item { IdItem = 3, Libelle = "Pompe" } };
            c.ListLigneComplementFacture = new LigneComplementFactureList
            {
                new LigneComplementFacture { TypeLigne = (short)EnumTypeLigneComplFacture.LigneManuelle, Libelle = "Geste", Qty = 1m, MontantUnitaireHT = 10m, EstReduction = true }
            };
            // The advance of 30 and the arrhes of 10 are taken off what is left to pay. The
            // caution of 500 is reported on its own and not subtracted.
            c.Acompte = new Acompte { Montant = 30m };
            c.Arrhes = new Arrhes { Montant = 10m };
            c.Caution = new Caution { Montant = 500m };
            var mc = new MasterContratLocation { NumMasterContrat = num };
            mc.lstContratLoc.Add(c);
            return mc;
        }

        [Fact]
        public void ContractNetToPayIsHtPlusVatLessAdvanceAndArrhes()
        {
            RapportData r = new ContratLocation2018Helper().PreparePrintableContratLoc(MasterForfait(501), new StringBuilder(), 0, new OptionsPrinting());

            // The flat total is cut at the cent and the last item takes the remainder.
            Assert.Equal(new[] { 33.33m, 33.33m, 33.34m }, r.ListLigneContratLoc_Location.Skip(1).Select(l => l.TotalLigneHT));
            Assert.Equal(95m, r.TotalHT);      // 100 - 10 + 5 % insurance
            // 20 % VAT on the 95 HT.
            Assert.Equal(19m, r.TotalTVA);
            // TotalTTC holds what is left to pay: 95 + 19 = 114, less the 30 advance and the 10
            // arrhes, gives 74.
            Assert.Equal(74m, r.TotalTTC);
            // The advance and the arrhes together: 30 + 10.
            Assert.Equal(40m, r.AcompteAhrresDejaVerser);
            Assert.Equal(500m, r.Caution);
        }

        [Fact]
        public void FlatAndDailyTotalsSplitOverSevenItemsAddUpToTheTotal()
        {
            // The flat and the daily flat total go through the same contract. ForcerQtyJourLoc1 is
            // set, so the daily total is expected to add up to the same 100 as the flat one.
            foreach (short typeTotal in new[] { (short)EnumTypeTotalTarification.TotalFixe, (short)EnumTypeTotalTarification.TotalFixeJournalier })
            {
                // Adding the type code to 505 gives each pass its own contract number.
                MasterContratLocation mc = MasterForfait(505 + typeTotal);
                ContratLocation c = mc.lstContratLoc[0];
                c.Tarification_2018.TarificationLocationAuto.TypeTotal = typeTotal;
                c.Tarification_2018.TarificationLocationAuto.TotalFixeJournalierHT = 100m;
                // Seven lines give 100 / 7 = 14.2857…, which does not split into whole cents. The
                // sum only reaches 100 if the last line takes the cents the other lines lose.
                c.ListItemLouer = Enumerable.Range(1, 7).Select(i => new Item { IdItem = i, Libelle = "Nacelle" }).ToList();
                RapportData r = new ContratLocation2018Helper().PreparePrintableContratLoc(mc, new StringBuilder(), 0, new OptionsPrinting { ForcerQtyJourLoc1 = true });

                // Six items at 14.28, the last one 14.32.
                Assert.Equal(100m, r.ListLigneContratLoc_Location.Skip(1).Take(7).Sum(l => l.TotalLigneHT));
            }
        }

        [Fact]
        public void FreePricedLinesOfAContractWithoutRentedItemsKeepTheirWholeAmount()
        {
            MasterContratLocation mc = MasterForfait(504);
            ContratLocation c = mc.lstContratLoc[0];
            // Free mode bills its own lines instead of the auto tariff: 90 × 2 = 180.
            c.Tarification_2018.ModeTarification = (short)Tarification2018ModeEnum.TarificationLibre;
            c.Tarification_2018.TarificationLignes = new Tarification2018LigneList { new Tarification2018Ligne { LibelleLigne = "Prestation", MontantUnitaireHT = 90m, Quantite = 2m } };
            // With no rented items there is nothing to spread the lines over, yet
            // TotalHTTarificationLibre must still hold the full 180.
            c.ListItemLouer = new List<Item>();
            new ContratLocation2018Helper().PreparePrintableContratLoc(mc, new StringBuilder(), 0, new OptionsPrinting());
            Assert.Equal(180m, mc.TotalHTTarificationLibre);
        }

        [Fact]
        public void ManualLinesCountInTheTotalsWhenPricesAreHidden()
        {
            MasterContratLocation mc = MasterForfait(503);
            // Hiding prices on the printout must not drop the manual lines from the master's
            // complement totals.
            new ContratLocation2018Helper().PreparePrintableContratLoc(mc, new StringBuilder(), 0, new OptionsPrinting { AfficherTarif = false });
            // The reduction of 10 beside the 5 of insurance, as when prices are shown.
            Assert.Equal(-5m, mc.ToTalHTBlocComplement);
            // VAT on the complement: 20 % of -5 is -1.
            Assert.Equal(-1m, mc.TotalTvaComplement);
        }

        [Fact]
        public void FollowingLongTermRentsBillEachItemAtItsRateTimesItsUnits()
        {
            ContratLocation c = MasterForfait(504).lstContratLoc[0];
            // TypeTotal 4, with the LLD_LoyerSuivant option below, bills each item at the
            // following rent stored in tarif_base_item. Insurance is zeroed and the complement
            // lines are removed, so TotalHT holds the rents alone.
            c.Tarification_2018.TarificationLocationAuto.TypeTotal = 4;
            c.Tarification_2018.TarificationLocationAuto.TauxAssurance = 0m;
            c.ListLigneComplementFacture = null;
            c.ListItemLouer = new List<Item>();
            foreach (decimal loyer in new[] { 150m, 40m })
            {
                // Each item is written to item, item_2018 and tarif_base_item, and the last table
                // holds the following rent that preparation reads back. The database hands out the
                // ids, so they are only known after the insert.
                int id = db.Exec("INSERT INTO item (LIBELLE, ID_GROUP) VALUES ('Chargeuse', @p0)", (int)ItemGroupTypeEnum.Item2018);
                db.Exec("INSERT INTO item_2018 (ID_ITEM) VALUES (@p0)", id);
                db.Exec("INSERT INTO tarif_base_item (ID_ITEM, LLD_LOYER_SUIVANT) VALUES (@p0, @p1)", id, loyer);
                c.ListItemLouer.Add(new Item { IdItem = id, IdItemGroup = (int)ItemGroupTypeEnum.Item2018, Libelle = "Chargeuse" });
                // The 150 item is rented twice and the 40 item once, so the expected lines are 150
                // × 2 = 300 and 40 × 1 = 40.
                c.DicoQtyItemLouer[id] = loyer == 150m ? 2 : 1;
            }
            // MasterForfait's own master is dropped, and the changed contract goes into a new
            // master numbered 504.
            var mc = new MasterContratLocation { NumMasterContrat = 504 };
            mc.lstContratLoc.Add(c);

            RapportData r = new ContratLocation2018Helper().PreparePrintableContratLoc(mc, new StringBuilder(), 0,
                new OptionsPrinting { LLD_TypeLoyerFacturer = (short)EnumTypeTotalTarification.LLD_LoyerSuivant });

            Assert.Equal(new[] { 300m, 40m }, r.ListLigneContratLoc_Location.Skip(1).Select(l => l.TotalLigneHT));
            // 300 + 40.
            Assert.Equal(340m, r.TotalHT);
        }

        [Fact]
        public void ContractShowsTheDepositGuaranteeOfItsRental()
        {
            // The guarantee sits in its own table, and the location refers to it through
            // IdDepotGarantie. CreateMasterContratLocation then builds the master contract from
            // the stored rows, so the 250 has to come through that read.
            int depot = db.Exec("INSERT INTO depot_garantie (MONTANT) VALUES (250)");
            int master = MasterLocationData.Insert(new MasterLocation { ContratLoc_Date = new DateTime(2026, 3, 1) });
            int evt = LocationData.Insert(new Location { Libelle = "Chantier", IdTypeEvenement = 1, IdMasterLocation = master, IdDepotGarantie = depot,
                DateDebut = new DateTime(2026, 3, 2, 8, 0, 0), DateFin = new DateTime(2026, 3, 5, 8, 0, 0) });
            var helper = new ContratLocation2018Helper { AppContext = new ParametrageGeneral() };

            RapportData r = helper.PreparePrintableContratLoc(helper.CreateMasterContratLocation(evt), new StringBuilder(), 0, new OptionsPrinting());

            Assert.Equal(250m, r.DepotGarantie);
        }

        [Fact]
        public void InvoiceLinesComeFromTheStoredContractLinesWithTheDefaultArticleOfTheirType()
        {
            // One article is flagged for rental lines and one for insurance lines. Each generated
            // invoice line must take the article that matches its type.
            int artLoc = db.Exec("INSERT INTO fact2018_article (CODE_ARTICLE, LIBELLE, EST_FOR_LIGNE_LOC) VALUES ('LOC', 'Location', 1)");
            int artAssur = db.Exec("INSERT INTO fact2018_article (CODE_ARTICLE, LIBELLE, EST_FOR_LIGNE_ASSUR) VALUES ('ASS', 'Assurance', 1)");
            new ContratLocation2018Helper().PreparePrintableContratLoc(MasterForfait(502), new StringBuilder(), 0, new OptionsPrinting());

            // Reads the lines that preparing contract 502 stored. Five lines summing to 95 fit
            // three item lines (100), the reduction (-10) and the insurance (5).
            FactLigne2018List lignes = new Facture2018Helper().GenereFactLigneFromContratLoc(502);
            Assert.Equal(5, lignes.Count);
            Assert.Equal(95m, lignes.Sum(l => l.MontantUnitaire * l.Quantite));
            // Every line that is not insurance, the reduction included, takes the rental article.
            Assert.All(lignes, l => Assert.Equal(l.TypeLigne == (short)LigneContratTypeEnum.AssurranceEvenementiel ? artAssur : artLoc, l.IdArticleComptable));
        }

        [Fact]
        public void RemainingToPayIsNetPlusTtcReductionLessPayments()
        {
            var helper = new Facture2018Helper();
            // The footer is set directly: TotalTTC 1050, a TTC reduction of 50 and a net of 1000.
            var f = new Facture2018
            {
                FactEntete = new FactEntete2018 { NumFacture = "FA-R", TypeFacture = 1, Statut = 1, DateCreation = DateTime.Today, DateEcheance = DateTime.Today },
                FactPied = new FactPied2018 { TotalTTC = 1050m, ReductionSurTTC = 50m, NetAPayer = 1000m },
                FactLignes = new FactLigne2018List()
            };
            int id = helper.SaveFacture(f);
            int mode = db.Exec("INSERT INTO fact2018_mode_reglement (LIBELLE) VALUES ('Chèque')");
            db.Exec("INSERT INTO fact2018_reglement (ID_FACT_ENTETE, ID_MODE_REGLEMENT, MONTANT_REGLEMENT, DATE_REGLEMENT) VALUES (@p0, @p1, 200, NOW())", id, mode);
            db.Exec("INSERT INTO fact2018_reglement (ID_FACT_ENTETE, ID_MODE_REGLEMENT, MONTANT_REGLEMENT, DATE_REGLEMENT) VALUES (@p0, @p1, 100, NOW())", id, mode);

            // The net of 1000 plus the 50 reduction, less the payments of 200 and 100, leaves 750.
            Assert.Equal(750m, helper.GetMontantRestantAPayerSurFacture(id));
        }

        [Fact]
        public void InvoiceNumbersTakeTheNextCounterValueAtTheirWidth()
        {
            // A counter width of 6 pads production numbers behind FA, and each call takes the next
            // counter value, so the second call gives FA000002. Provisional numbers use PR and
            // eight digits here.
            var helper = new Facture2018Helper { AppContext = new ParametrageGeneral { CompteurFacture = new CompteurFacture { NbCaratereCompteur = 6 } } };
            Assert.Equal("FA000001", helper.GetNextNumeroDeFactureProd());
            Assert.Equal("FA000002", helper.GetNextNumeroDeFactureProd());
            Assert.Equal("PR00000001", helper.GetNextNumeroDeFactureProvisoire());
        }

        [Fact]
        public void TarificationIsStoredWithItsAutoTariffOrItsLinesOnItsEvent()
        {
            // Auto mode stores a Tarification row and links it through IdTarificationAuto_Loc.
            // Free mode stores its lines instead.
            var helper = new Tarification2018Helper();
            int evtAuto = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT) VALUES ('tarif auto', 1)");
            var auto = new Tarification2018
            {
                IdEvt = evtAuto,
                ModeTarification = (short)Tarification2018ModeEnum.TarificationAutoParFormule,
                TarificationLocationAuto = new Tarification { TypeTotal = 2, TarifBaseHT = 12.5m, TauxTVA = 20m }
            };
            // CreateTarification2018 returns the new id. The read-back compares the auto tariff's
            // id, as set on auto.TarificationLocationAuto after the call, with the link it stored.
            Assert.True(helper.CreateTarification2018(auto) > 0);
            Tarification2018 lu = helper.GetTarification2018ByIdEvt(evtAuto);
            Assert.Equal(auto.TarificationLocationAuto.IdTarification, lu.IdTarificationAuto_Loc);
            Assert.Equal(12.5m, lu.TarificationLocationAuto.TarifBaseHT);

            int evtLibre = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT) VALUES ('tarif libre', 1)");
            var libre = new Tarification2018
            {
                IdEvt = evtLibre,
                ModeTarification = (short)Tarification2018ModeEnum.TarificationLibre,
                TarificationLignes = new Tarification2018LigneList { new Tarification2018Ligne { LibelleLigne = "Forfait", MontantUnitaireHT = 80m, Quantite = 2m, IdEvenement = 999 } }
            };
            // The line claims event 999, but storing must replace it with the tarification's own
            // event and tie it to the new tarification id.
            int idLibre = helper.CreateTarification2018(libre);
            Tarification2018Ligne ligne = Assert.Single(helper.GetTarification2018ByIdEvt(evtLibre).TarificationLignes);
            Assert.Equal(evtLibre, ligne.IdEvenement);
            Assert.Equal(idLibre, ligne.IdTarification);
        }

        [Fact]
        public void UpdatingAReadTarificationKeepsItsMaster()
        {
            var helper = new Tarification2018Helper();
            int evt = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT) VALUES ('tarif maitre', 1)");
            var tarif = new Tarification2018 { IdEvt = evt, ModeTarification = (short)Tarification2018ModeEnum.TarificationLibre };
            // The master is created before the tarification. The tarification read back must still
            // point at that master after an update that passes its own ids back in.
            int idMaster = helper.CreateMasterTarification(tarif, null).IdMasterTarification;
            helper.CreateTarification2018(tarif);

            Tarification2018 lu = helper.GetTarification2018ByIdEvt(evt);
            lu.Remarque1 = "modifiée";
            helper.UpdateTarification2018(lu, lu.IdTarification2018, lu.IdTarificationAuto_Loc);
            Assert.Equal(idMaster, helper.GetTarification2018ByIdEvt(evt).IdMasterTarificationMaitre);
        }

        [Fact]
        public void DisplayItemGroupMaxIdIsReadFromItsOwnTable()
        {
            IServiceDisplayItemGroup svc = ServiceFactory.CreateServiceDisplayItemGroup();
            // A caution row with id 9000 is seeded, so a maximum read from that table would give
            // 9000 instead of 7.
            db.Exec("INSERT INTO caution (ID_CAUTION, MONTANT) VALUES (9000, 500)");
            svc.InsertDisplayItemGroup(new DisplayItemGroup { IdGroup = 7, Display = true });

            Assert.Equal(7, svc.GetMaxId());
        }

        [Fact]
        public void RentalConflictsWhenOverlappingBookingsExceedTheStock()
        {
            // The stock is 10. The earlier booking, 1 to 10 April, holds 7, and the new one, 5 to
            // 8 April, overlaps it and asks for 4: 7 + 4 = 11 is over the stock. The message
            // reports 10 - 7 = 3 in stock.
            int item = db.Exec("INSERT INTO item (LIBELLE, ID_GROUP, STOCK_QTY) VALUES ('Barrière', 1, 10)");
            int dejaLoue = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('A', 1, '2026-04-01', '2026-04-10')");
            db.Exec("INSERT INTO lien_item_accessoire_evt (ID_ITEM, ID_EVT, QTY_ITEM_LOUER) VALUES (@p0, @p1, 7)", item, dejaLoue);
            int nouvelle = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('B', 1, '2026-04-05', '2026-04-08')");
            int lien = db.Exec("INSERT INTO lien_item_accessoire_evt (ID_ITEM, ID_EVT, QTY_ITEM_LOUER) VALUES (@p0, @p1, 4)", item, nouvelle);
            var loc = new Location { IdEvenement = nouvelle, DateDebut = new DateTime(2026, 4, 5), DateFin = new DateTime(2026, 4, 8) };

            var err = new StringBuilder();
            Assert.False(new EvenementHelper { AppContext = new ParametrageGeneral() }.CheckConflitLocation(loc, ref err));
            Assert.Contains("Barrière : Stock insufisant (3 en stock)", err.ToString());

            // Lowered to 3, the new booking fits exactly (7 + 3 = 10) and the check passes. err is
            // reused, and only the result is checked.
            db.Exec("UPDATE lien_item_accessoire_evt SET QTY_ITEM_LOUER = 3 WHERE ID_LIEN = @p0", lien);
            Assert.True(new EvenementHelper { AppContext = new ParametrageGeneral() }.CheckConflitLocation(loc, ref err));
        }

        [Fact]
        public void RentalConflictsCountEveryLineOfAnOverlappingBooking()
        {
            // The earlier booking holds the item on two lines, 4 and 3. Both count, which leaves
            // 10 - 7 = 3 against the 4 asked for.
            int item = db.Exec("INSERT INTO item (LIBELLE, ID_GROUP, STOCK_QTY) VALUES ('Étai', 1, 10)");
            int dejaLoue = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('C', 1, '2026-07-01', '2026-07-10')");
            db.Exec("INSERT INTO lien_item_accessoire_evt (ID_ITEM, ID_EVT, QTY_ITEM_LOUER) VALUES (@p0, @p1, 4)", item, dejaLoue);
            db.Exec("INSERT INTO lien_item_accessoire_evt (ID_ITEM, ID_EVT, QTY_ITEM_LOUER) VALUES (@p0, @p1, 3)", item, dejaLoue);
            int nouvelle = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('D', 1, '2026-07-05', '2026-07-08')");
            db.Exec("INSERT INTO lien_item_accessoire_evt (ID_ITEM, ID_EVT, QTY_ITEM_LOUER) VALUES (@p0, @p1, 4)", item, nouvelle);
            var loc = new Location { IdEvenement = nouvelle, DateDebut = new DateTime(2026, 7, 5), DateFin = new DateTime(2026, 7, 8) };

            var err = new StringBuilder();
            Assert.False(new EvenementHelper { AppContext = new ParametrageGeneral() }.CheckConflitLocation(loc, ref err));
            Assert.Contains("Étai : Stock insufisant (3 en stock)", err.ToString());
        }

        [Fact]
        public void SearchFindsItemsRentalsAndClientsByKeywordInThatOrder()
        {
            // The keyword must match whatever its case: VAN in the item, van in the events and the
            // start of the client name.
            db.Exec("INSERT INTO item (LIBELLE, ID_GROUP) VALUES ('Grand VAN 9', @p0)", (short)ItemGroupTypeEnum.MaterielTP);
            int loc = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('Déménagement van', 1, '2026-05-01', '2026-05-02')");
            // This type 3 event also matches, yet the expected sequence holds only three results,
            // so it must not appear.
            db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('Panne van', 3, '2026-05-01', '2026-05-02')");
            db.Exec("INSERT INTO client (LIBELLE) VALUES ('Vanille SARL')");

            var filtre = new RechercheResultFiltre { RechercheInItem = true, RechercheInEvt = true, RechercheInClient = true, MotCle = "van" };
            RechercheResultList res = RechercheData.GetRechercheResultListByFiltre(filtre, TestDatabase.Complete);

            // Results come grouped by source, in the order material, rental, client.
            Assert.Equal(new[] { (short)RechercheResultTypeEnum.Materiel, (short)RechercheResultTypeEnum.Location, (short)RechercheResultTypeEnum.Client },
                res.Select(x => x.TypeResult));
            // Item and client labels end with " | " and then the name.
            Assert.EndsWith(" | Grand VAN 9", res[0].Libelle);
            Assert.Equal(loc, res[1].Evt.IdEvenement);
            Assert.EndsWith(" | Vanille SARL", res[2].Libelle);
        }

        [Fact]
        public void SearchShowsRentalTimesOnATwentyFourHourClock()
        {
            // A 14:30 start must show as 14:30:00, not in twelve-hour form, with dates written day
            // first.
            db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT, DATE_DEBUT, DATE_FIN) VALUES ('Chapiteau', 1, '2026-06-01 14:30', '2026-06-02 09:00')");

            var filtre = new RechercheResultFiltre { RechercheInEvt = true, MotCle = "Chapiteau" };
            RechercheResult r = Assert.Single(RechercheData.GetRechercheResultListByFiltre(filtre, TestDatabase.Complete));
            Assert.Contains("Début :01/06/2026 14:30:00 | Fin :02/06/2026 09:00:00", r.Libelle);
        }

        [Fact]
        public void PackageAndPricingFiltersFindTheirRows()
        {
            // Each filter gets only the id of the row just inserted and must return that one row
            // with its fields filled.
            int forfait = db.Exec("INSERT INTO forfait2018 (LIBELLE, TYPE_FORFAIT) VALUES ('Week-end', 1)");
            int ligne = db.Exec("INSERT INTO forfait2018_ligne (ID_FORFAIT, LIBELLE_LIGNE) VALUES (@p0, 'Samedi')", forfait);
            int tarif = db.Exec("INSERT INTO tarification2018 (TYPE_ELEMENT_TARIFER) VALUES (1)");

            Assert.Equal("Week-end", Assert.Single(Tarification2018Data.GetForfaitListByFiltre(new Forfait2018Filtre { IdForfait = forfait }, TestDatabase.Complete)).LibelleForfait);
            Assert.Equal(ligne, Assert.Single(Tarification2018Data.GetListLigneForfaitByFiltre(new Forfait2018LigneFiltre { IdForfait = forfait }, TestDatabase.Complete)).IdLigne);
            Assert.Equal(tarif, Assert.Single(Tarification2018Data.GetTarificationListByFiltre(new Tarification2018Filtre { IdTarification = tarif }, TestDatabase.Complete)).IdTarification2018);
        }

        /// <summary>
        /// Each write gives its connection back, so a pool of one connection opens again at once.
        /// The collection before it keeps the finalizer from closing a forgotten connection in
        /// between.
        /// </summary>
        [Fact]
        public void WritesGiveTheirConnectionBackToThePool()
        {
            // The pool is capped at one connection with a one-second timeout. If a write kept its
            // connection, the Open below would wait on the pool and fail.
            string unSeul = TestDatabase.Complete + "Max Pool Size=1;Connection Timeout=1;";
            // These are the rows the four writes act on: a movement to update, then a geopoint, a
            // package line and a block to delete.
            int evt = db.Exec("INSERT INTO evenement (LIBELLE, ID_TYPE_EVT) VALUES ('Stock', 1)");
            int mouvement = db.Exec("INSERT INTO stock_mouvement (ID_EVT, ID_ITEM, QTY_ENTREE_STOCK) VALUES (@p0, 1, 1)", evt);
            int geopoint = db.Exec("INSERT INTO geopoint (LIBELLE) VALUES ('Dépôt')");
            int ligne = db.Exec("INSERT INTO forfait2018_ligne (LIBELLE_LIGNE) VALUES ('Samedi')");
            int block = db.Exec("INSERT INTO blockchain_block (ID_CHAINE) VALUES (1)");
            var ecritures = new Action[]
            {
                () => StockData.UpdateMouvement(new MouvementStock { IdMouvement = mouvement, IdEvt = evt, IdItem = 1, QtyEntreeStock = 5 }, unSeul),
                () => TravelData.DeleteGeoPoint(geopoint, unSeul),
                () => Tarification2018Data.DeleteLigneForfaitByIdLigne(ligne, unSeul),
                () => BlockChainData.DeleteBlockByIdBlock(block, unSeul)
            };

            foreach (Action ecriture in ecritures)
            {
                GC.Collect();
                GC.WaitForPendingFinalizers();
                ecriture();
                using (var conn = new MySqlConnection(unSeul))
                {
                    conn.Open();
                }
            }
            // The writes must also have taken effect: a quantity of 5 stored, and the geopoint and
            // the package line gone.
            Assert.Equal(5f, StockData.GetMouvementById(mouvement, TestDatabase.Complete).QtyEntreeStock);
            Assert.Null(TravelData.GetGeoPointById(geopoint, TestDatabase.Complete));
            Assert.Null(Tarification2018Data.GetLigneForfaitById(ligne, TestDatabase.Complete));
        }
    }
}
