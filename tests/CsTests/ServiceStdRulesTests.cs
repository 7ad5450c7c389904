/*
 * Checks rules of the service helpers on objects in memory only: rights lookup, whether an event
 * may still be edited, decimal parsing in any culture, the billed quantity of a rental contract,
 * and the base rate chosen by tier and duration. The nested Contrat2018 subclass exposes the
 * protected quantity rule. Contrat builds the minimal contract that rule needs, and
 * DatabaseRulesTests reuses it. The culture test changes the thread culture and puts it back in
 * finally, so later tests run in the culture they started with.
 */
using System;
using System.Globalization;
using System.Text;
using System.Threading;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using Xunit;

namespace galrarix.soltetia.Tests
{
    /// <summary>
    /// Rules of the 006 helpers that need no database: rights, edit dates of events, decimal text
    /// and the billed quantity of a rental contract.
    /// </summary>
    public class ServiceStdRulesTests
    {
        [Fact]
        public void RightsAreGrantedWhenUsersAreNotManagedElseByTheUsersOwnFlag()
        {
            var droits = new UtilisateurDroitHelper();
            var ctx = new ParametrageGeneral { GererUtilisateur = false };
            // With no context every right is refused, and with users not managed every right,
            // admin included, is granted.
            Assert.False(droits.IsAutoriser(UtilisateurDroitEnum.CanDelete, null));
            Assert.True(droits.IsAutoriser(UtilisateurDroitEnum.IsAdmin, ctx));

            ctx.GererUtilisateur = true;
            // Once users are managed, a missing current user is refused everything.
            Assert.False(droits.IsAutoriser(UtilisateurDroitEnum.CanShow, ctx));
            ctx.CurrentUtilisateur = new Utilisateur();
            ctx.CurrentUtilisateur.Autorisation.IsAdmin = true;
            ctx.CurrentUtilisateur.Autorisation.CanPrintContratLoc = true;
            Assert.True(droits.IsAutoriser(UtilisateurDroitEnum.IsAdmin, ctx));
            // Only the flags the user holds grant a right. CanDelete was never set, and
            // CanPrintContrat is granted through the CanPrintContratLoc flag.
            Assert.False(droits.IsAutoriser(UtilisateurDroitEnum.CanDelete, ctx));
            Assert.True(droits.IsAutoriser(UtilisateurDroitEnum.CanPrintContrat, ctx));
            ctx.CurrentUtilisateur.Autorisation = null;
            // A user with no Autorisation object is refused rather than granted.
            Assert.False(droits.IsAutoriser(UtilisateurDroitEnum.IsAdmin, ctx));
        }

        [Fact]
        public void StartedAndPastEventsAreEditedOnlyWhenTheSettingsAllowIt()
        {
            var evt = new EvenementHelper();
            var err = new StringBuilder();
            DateTime now = DateTime.Now;
            // Before any AppContext is set, even a future event is refused.
            Assert.False(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(1), now.AddDays(2), ref err));

            evt.AppContext = new ParametrageGeneral { AutoriseModifEvtEnCours = false, AutoriseModifEvtAnterieur = true };
            // A future event is editable. The past one is allowed by AutoriseModifEvtAnterieur.
            // The one running now is refused because AutoriseModifEvtEnCours is false, and the
            // reason is added to err.
            Assert.True(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(1), now.AddDays(2), ref err));
            Assert.True(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(-3), now.AddDays(-2), ref err));
            Assert.False(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(-1), now.AddDays(1), ref err));
            Assert.Contains("déjà commencé", err.ToString());

            // With the settings reversed, the running event is now allowed and the past one
            // refused.
            evt.AppContext = new ParametrageGeneral { AutoriseModifEvtEnCours = true, AutoriseModifEvtAnterieur = false };
            Assert.True(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(-1), now.AddDays(1), ref err));
            Assert.False(evt.CheckAutorisationModifEvtByAppContext(now.AddDays(-3), now.AddDays(-2), ref err));
        }

        [Fact]
        public void DecimalTextReadsTheSameWithADotOrACommaInEveryCulture()
        {
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            try
            {
                Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
                // In en-US a comma is a group separator, so a plain culture parse of "1,5" would
                // give 15. The helper must read it as 1.5.
                Assert.Equal(1.5m, CustomFonctionHelper.GetDecimalValue_FromString("1,5"));
                Assert.Equal(1.5m, CustomFonctionHelper.GetDecimalValue_FromString("1.5"));
                Thread.CurrentThread.CurrentCulture = new CultureInfo("fr-FR");
                Assert.Equal(1.5m, CustomFonctionHelper.GetDecimalValue_FromString("1.5"));
                // In fr-FR the dot is accepted as a decimal mark as well, and the space used as
                // group separator is skipped, giving 1234.56.
                Assert.Equal(1234.56m, CustomFonctionHelper.GetDecimalValue_FromString("1 234,56"));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        /// <summary>Reaches the protected quantity rule of the contract helper.</summary>
        private class Contrat2018 : ContratLocation2018Helper
        {
            /// <summary>
            /// Passes straight through to the protected rule. The item stays null when none is
            /// given.
            /// </summary>
            public decimal Qty(ContratLocation c, OptionsPrinting o, Item it = null)
            {
                return GetQtyTarifBaseSelonFrequence(c, o, it);
            }
        }

        /// <summary>
        /// Minimal contract: 30 days to a month and 24 hours to a day. The tariff frequency
        /// defaults to 4, the unit the day-count tests below read as days, and ArrondirQtyUnitaire
        /// rounds the quantity, so 2.67 becomes 3 below.
        /// </summary>
        internal static ContratLocation Contrat(DateTime debut, DateTime fin, short frequence = 4, bool arrondir = false)
        {
            var c = new ContratLocation();
            c.Location = new Location { IdEvenement = 1, IdMasterLocation = 1, DateDebut = debut, DateFin = fin };
            c.AppContext = new ParametrageGeneral { NbJourMois = 30, NbHeureParJour = 24, ArrondirQtyUnitaire = arrondir };
            c.Tarification_2018 = new Tarification2018 { TarificationLocationAuto = new Tarification { FrequenceTarifBase = frequence } };
            return c;
        }

        [Fact]
        public void BilledDaysCountAMidnightEndAsAWholeDayAndDropUnbilledDays()
        {
            var helper = new Contrat2018();
            var o = new OptionsPrinting();
            // Monday 2 March 08:00 to Wednesday 4 March 00:00 runs through the Wednesday.
            Assert.Equal(2.67m, Math.Round(helper.Qty(Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 4)), o), 2));
            Assert.Equal(3m, helper.Qty(Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 4), 4, true), o));

            o.SamediEstAFacturer = false;
            o.DimancheEstAFacturer = false;
            // From Friday 08:00 to Monday 08:00 with the weekend unbilled, Friday keeps 16 hours
            // and Monday 8: 24 / 24 = 1.
            Assert.Equal(1m, helper.Qty(Contrat(new DateTime(2026, 3, 6, 8, 0, 0), new DateTime(2026, 3, 9, 8, 0, 0)), o));
            // Even a rental lying wholly on unbilled days gives 0.1, not 0.
            Assert.Equal(0.1m, helper.Qty(Contrat(new DateTime(2026, 3, 7, 8, 0, 0), new DateTime(2026, 3, 8, 20, 0, 0)), o));

            // A suspension on Tuesday tied to item 7 spares item 8; one with no item spares none.
            var c = Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 5, 8, 0, 0));
            c.lstPeriodeNonFacturableImpactantLoc = new PeriodeNonFacturableList
            {
                new PeriodeNonFacturable { IdItem = 7, DateDebutArretFacturation = new DateTime(2026, 3, 3), DateFinArretFacturation = new DateTime(2026, 3, 3, 23, 59, 0) }
            };
            // Item 7 loses the Tuesday, 3 - 1 = 2, while item 8 keeps all 3 days.
            Assert.Equal(2m, helper.Qty(c, o, new Item { IdItem = 7 }));
            Assert.Equal(3m, helper.Qty(c, o, new Item { IdItem = 8 }));
            // IdItem 0 ties the suspension to no item, and it then applies to every item.
            c.lstPeriodeNonFacturableImpactantLoc[0].IdItem = 0;
            Assert.Equal(2m, helper.Qty(c, o, new Item { IdItem = 8 }));
        }

        [Fact]
        public void TheTariffFrequencyTurnsTheRentalIntoItsBillingUnit()
        {
            var helper = new Contrat2018();
            // A billing day of 08:00 to 18:00, 10 hours long, drives the hour and half-hour units.
            var o = new OptionsPrinting
            {
                HeureDebutFacturationJour = new DateTime(2000, 1, 1, 8, 0, 0),
                HeureFinFacturationJour = new DateTime(2000, 1, 1, 18, 0, 0)
            };
            DateTime debut = new DateTime(2026, 3, 2, 8, 0, 0);
            // Quantities are rounded to four places so the week case can be compared.
            Func<int, short, decimal> qty = (jours, frequence) => Math.Round(helper.Qty(Contrat(debut, debut.AddDays(jours), frequence), o), 4);

            Assert.Equal(20m, qty(2, (short)FrequenceTarificationEnum.Heure));          // 2 days of a 08:00-18:00 billing day
            Assert.Equal(40m, qty(2, (short)FrequenceTarificationEnum.Demi_Heure));
            // 5 days / 2 = 2.5 two-day units.
            Assert.Equal(2.5m, qty(5, (short)FrequenceTarificationEnum.Deux_Jour));
            // 10 / 7 = 1.428571…, rounded to four places.
            Assert.Equal(1.4286m, qty(10, (short)FrequenceTarificationEnum.Semaine));
            Assert.Equal(1.5m, qty(45, (short)FrequenceTarificationEnum.Mois));        // NbJourMois 30
            // 180 days over a quarter of 3 × 30 days give 2.
            Assert.Equal(2m, qty(180, (short)FrequenceTarificationEnum.Trimestre));
            // 366 days still count as exactly one year.
            Assert.Equal(1m, qty(366, (short)FrequenceTarificationEnum.Annee));
            // Frequency 0 bills nothing.
            Assert.Equal(0m, qty(3, 0));
        }

        [Fact]
        public void TheLastDayOfTheRentalIsBilledByItsOwnHours()
        {
            var helper = new Contrat2018();
            var o = new OptionsPrinting
            {
                HeureDebutFacturationJour = new DateTime(2000, 1, 1, 8, 0, 0),
                HeureFinFacturationJour = new DateTime(2000, 1, 1, 18, 0, 0)
            };
            // Half-day and hour units are measured inside the 08:00 to 18:00 billing day set
            // above.
            short demiJour = (short)FrequenceTarificationEnum.Demi_Journee, heure = (short)FrequenceTarificationEnum.Heure;

            // Monday 08:00 to Wednesday 12:00: two half-days, two, then the Wednesday morning.
            Assert.Equal(5m, helper.Qty(Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 4, 12, 0, 0), demiJour), o));
            // A midnight end runs through the Wednesday, so it bills its two half-days.
            Assert.Equal(6m, helper.Qty(Contrat(new DateTime(2026, 3, 2, 8, 0, 0), new DateTime(2026, 3, 4), demiJour), o));

            // Saturday and Sunday stay unbilled for the rest of this test.
            o.SamediEstAFacturer = false;
            o.DimancheEstAFacturer = false;
            // Friday 08:00 to Saturday 12:00: the Friday's 10 hours, not the Saturday's 4.
            Assert.Equal(10m, helper.Qty(Contrat(new DateTime(2026, 3, 6, 8, 0, 0), new DateTime(2026, 3, 7, 12, 0, 0), heure), o));
            // Friday to Sunday through the Sunday: only the Friday's two half-days.
            Assert.Equal(2m, helper.Qty(Contrat(new DateTime(2026, 3, 6), new DateTime(2026, 3, 8), demiJour), o));
            // Friday 10:00 to Sunday 09:00 takes the Saturday and the Sunday: one weekend.
            Assert.Equal(1m, helper.Qty(Contrat(new DateTime(2026, 3, 6, 10, 0, 0), new DateTime(2026, 3, 8, 9, 0, 0), (short)FrequenceTarificationEnum.Weekend), o));
        }

        [Fact]
        public void EachDurationOfEachTierGivesItsOwnBaseRate()
        {
            // Rate = duration id, plus 10 for tier B and 20 for tier C.
            var t = new TarifsBaseItem
            {
                Tarif_DemiH_A = 1m, Tarif_1H_A = 2m, Tarif_DemiJ_A = 3m, Tarif_1J_A = 4m, Tarif_3J_A = 5m,
                Tarif_5J_A = 6m, Tarif_Semaine_A = 7m, Tarif_Mois_A = 8m, Tarif_Trimestre_A = 9m, Tarif_Annee_A = 10m,
                Tarif_DemiH_B = 11m, Tarif_1H_B = 12m, Tarif_DemiJ_B = 13m, Tarif_1J_B = 14m, Tarif_3J_B = 15m,
                Tarif_5J_B = 16m, Tarif_Semaine_B = 17m, Tarif_Mois_B = 18m, Tarif_Trimestre_B = 19m, Tarif_Annee_B = 20m,
                Tarif_DemiH_C = 21m, Tarif_1H_C = 22m, Tarif_DemiJ_C = 23m, Tarif_1J_C = 24m, Tarif_3J_C = 25m,
                Tarif_5J_C = 26m, Tarif_Semaine_C = 27m, Tarif_Mois_C = 28m, Tarif_Trimestre_C = 29m, Tarif_Annee_C = 30m
            };
            var helper = new Tarification2018Helper();
            // The expected rate, duree + 10 × (tier - 1), holds only if TarifA is 1 and the
            // durations run from 1 to 10, Demi_Heure to Annee, in the order of the fields above.
            // For tier B and Mois it gives 8 + 10 = 18, which is Tarif_Mois_B.
            for (short tier = (short)TypeTarifEnum.TarifA; tier <= (short)TypeTarifEnum.TarifC; tier++)
            {
                for (short duree = (short)FrequenceTarificationEnum.Demi_Heure; duree <= (short)FrequenceTarificationEnum.Annee; duree++)
                {
                    Assert.Equal(duree + 10m * (tier - 1), helper.GetTarifBaseItem(t, duree, tier));
                }
            }
        }
    }
}
