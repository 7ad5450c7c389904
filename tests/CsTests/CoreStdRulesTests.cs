/*
 * Checks, without a database, the lookup helpers of the CoreStd and DataStd layers: code-to-label
 * tables for currencies, search result types and geopoint types, id and filter lookups on the
 * typed record lists, the string cipher round trip, and two connection-string helpers of
 * ConnectManager. Each test builds its own values in memory, so the tests share no state and can
 * run in any order.
 */
using System.Collections.Generic;
using System.Linq;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;
using Xunit;

namespace galrarix.soltetia.Tests
{
    public class CoreStdRulesTests
    {
        [Fact]
        public void DeviseLabelsFollowTheStoredCodes()
        {
            // Code 4 has a label of its own, while 99 falls back to the euro label. GetDevises
            // must list 16 currencies, and no two of them may share an id.
            Assert.Equal("Francs Suisse", DeviseEnumTools.GetLibelle((short)DeviseEnum.CHF));
            Assert.Equal("Francs XPF", DeviseEnumTools.GetLibelle(4));
            Assert.Equal("Euros", DeviseEnumTools.GetLibelle(99));
            var ids = DeviseEnumTools.GetDevises().Select(d => d.IdDevise).ToList();
            Assert.Equal(16, ids.Distinct().Count());
        }

        [Fact]
        public void SearchResultTypesHaveALabelEach()
        {
            // Panne's label is Alarme, not its enum name.
            Assert.Equal("Alarme", RechercheResultTypeEnumTools.GetLibelle((short)RechercheResultTypeEnum.Panne));
            // Code 1 has no label and yields the empty string. The last assertion then requires
            // that GetRechercheResultTypes lists no type whose label is empty.
            Assert.Equal("", RechercheResultTypeEnumTools.GetLibelle(1));
            Assert.Equal(RechercheResultTypeEnum.Client, RechercheResultTypeEnumTools.GetValue(30));
            Assert.DoesNotContain(RechercheResultTypeEnumTools.GetRechercheResultTypes(), t => t.Libelle == "");
        }

        [Fact]
        public void GeopointTypeFallsBackToTheDeliveryPoint()
        {
            // Null and 5 both give point_livraison, while 999 maps to tous_les_types.
            Assert.Equal(GeopointTypeEnum.point_livraison, GeopointTypeEnumTools.GetValue(null));
            Assert.Equal(GeopointTypeEnum.point_livraison, GeopointTypeEnumTools.GetValue(5));
            Assert.Equal(GeopointTypeEnum.tous_les_types, GeopointTypeEnumTools.GetValue(999));
        }

        [Fact]
        public void ListsFindRecordsWhoseIdIsAboveTheShortRange()
        {
            // 40000 is above short.MaxValue (32767), so each GetById is tried with an id that
            // could not be held in a short. In this first list the match is the second record, not
            // the first.
            Assert.Equal(40000, new AcompteList { new Acompte { IdAcompte = 7 }, new Acompte { IdAcompte = 40000 } }.GetById(40000).IdAcompte);
            Assert.Equal(40000, new PetiteAnnonceList { new PetiteAnnonce { IdAnnonce = 40000 } }.GetById(40000).IdAnnonce);
            Assert.Equal(40000, new VilleList { new Ville { IdVille = 40000 } }.GetById(40000).IdVille);
            Assert.Equal(40000, new CautionList { new Caution { IdCaution = 40000 } }.GetById(40000).IdCaution);
            Assert.Equal(40000, new ArrhesList { new Arrhes { IdArrhes = 40000 } }.GetById(40000).IdArrhes);
            Assert.Equal(40000, new DepotGarantieList { new DepotGarantie { IdDepotGarantie = 40000 } }.GetById(40000).IdDepotGarantie);
            Assert.Equal(40000, new AdresseList { new Adresse { IdAdresse = 40000 } }.GetById(40000).IdAdresse);
            Assert.Equal(40000, new ModeleTarificationList { new ModeleTarification { IdModele = 40000 } }.GetById(40000).IdModele);
            Assert.Equal(40000, new TarificationList { new Tarification { IdTarification = 40000 } }.GetById(40000).IdTarification);
            Assert.Equal(40000, new OptionsPrintingList { new OptionsPrinting { IdOption = 40000 } }.GetById(40000).IdOption);
        }

        [Fact]
        public void EventsAreSelectedByTheirEventType()
        {
            var evts = new EvenementList
            {
                new Evenement { IdEvenement = 1, IdTypeEvenement = 2 },
                new Evenement { IdEvenement = 2, IdTypeEvenement = 5 },
                new Evenement { IdEvenement = 3, IdTypeEvenement = 2 },
            };
            // Only events of type 2 come back, in list order, so the ids are 1 and 3.
            Assert.Equal(new[] { 1, 3 }, evts.GetEvenementListByIdType(2).Select(e => e.IdEvenement));
        }

        [Fact]
        public void InvoiceFilterKeepsHeadersThatMatchEveryCriterion()
        {
            var entetes = new FactEntete2018List
            {
                new FactEntete2018 { Id = 1, IdClientFacturer = 7, Statut = (short)StatutFactureEnum.FactureEditee },
                new FactEntete2018 { Id = 2, IdClientFacturer = 7, Statut = (short)StatutFactureEnum.FactureBrouillon },
                new FactEntete2018 { Id = 3, IdClientFacturer = 8, Statut = (short)StatutFactureEnum.FactureEditee },
            };
            var filtre = new FactEntete2018Filtre { IdClientFacturer = 7, Statut = (short)StatutFactureEnum.FactureEditee };
            // The criteria combine with AND. Header 2 matches the client but not the status, and
            // header 3 matches the status but not the client, so only header 1 is kept.
            Assert.Equal(new[] { 1 }, entetes.GetByFiltre(filtre).Select(e => e.Id));
        }

        [Fact]
        public void CryptoToolsRoundTripsAndReportsBadInput()
        {
            var crypto = new CryptoTools();
            string hidden = crypto.EncryptString("server=127.0.0.1;port=3306");
            // The cipher text must differ from the input and must decrypt back to it exactly.
            Assert.NotEqual("server=127.0.0.1;port=3306", hidden);
            Assert.Equal("server=127.0.0.1;port=3306", crypto.decryptString(hidden));
            // Text that is not base64 must give back a non-empty string rather than throw.
            Assert.NotEqual("", crypto.decryptString("not base64 !"));
        }

        [Fact]
        public void ConnectionStringHostIsTakenFromTheServerPart()
        {
            // The server key is found wherever it sits in the string, whatever its case, and null
            // gives the empty string.
            Assert.Equal("db01", ConnectManager.ExtraitHostUrl("database=x;server=db01;port=3306"));
            Assert.Equal("db01", ConnectManager.ExtraitHostUrl("Server=db01;port=3306"));
            Assert.Equal("", ConnectManager.ExtraitHostUrl(null));
        }

        [Fact]
        public void IdListsRoundTripThroughTheirCsvColumn()
        {
            var ids = new List<int>();
            // RempliListIntFromString appends the parsed ids to the list it is given.
            // ConvertiListIntToString joins them back with commas and no spaces. An empty element,
            // as in 3,,9, raises FormatException.
            ConnectManager.RempliListIntFromString("3,7,9", ids);
            Assert.Equal(new[] { 3, 7, 9 }, ids);
            Assert.Equal("3,7,9", ConnectManager.ConvertiListIntToString(ids));
            Assert.Throws<System.FormatException>(() => ConnectManager.RempliListIntFromString("3,,9", new List<int>()));
        }
    }
}
