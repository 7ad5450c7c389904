/*
 * Builds the billing quantity and the long-term rental rent lines for a rental contract. Two
 * private builders each handle one item. Each one prices the item from its first-rent or
 * later-rent tariff. It appends a grid line to the instance list m_LstLigneGrilleForBdd and
 * returns a report line with a discounted HT total and the VAT. GetQtyTarifBaseSelonFrequence
 * reads the tariff frequency, picks one Calcul* quantity method and can round the result up. The
 * day-based methods share one pattern: take the Location duration, extend it by one day when the
 * end is at midnight, then subtract a count of non-billable days. That count comes from a
 * day-by-day walk that checks the non-billable periods first and the weekday options second.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;



namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {

        #region private

        /// <summary>
        /// Création d'une ligne de contrat avec totalisation pour Location LLD 1er loyer
        /// </summary>
        private LigneRapport CreateFactLigneLocWithTotal_LLD1erLoyer(ContratLocation _contrat, Item _it, 
            int _nbItem, OptionsPrinting _options)
        {
            LigneGrille objLigneGrille;

            LigneRapport objLigne;
            // The quantity is fixed at one period for this rent. The number of rented units goes
            // into the base amount, not into the quantity.
            decimal qty = 1;

            // If DicoQtyItemLouer has no entry for the item, one unit is assumed. Otherwise the
            // stored count is used as it is, zero included, and a zero count gives a zero base
            // amount.
            int nbitemLouer = 1;
            // The unit price is the item's first-rent tariff for this contract. The later-rent
            // builder below has the same body and only swaps the tariff source and the label
            // suffix.
            decimal pu = GetTarifLLD_1erLoyer_InFicheItem(_it, _contrat);
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                nbitemLouer = _contrat.DicoQtyItemLouer[_it.IdItem];
            }


            #region calcul pour enregsitrer dans la ligne de grille

            objLigneGrille = new LigneGrille();

            objLigneGrille.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer;
            // The grid label starts with "Location ". The report label below is the same text
            // without that prefix, so keep the two in step when changing the wording.
            objLigneGrille.Libelle = "Location " + nbitemLouer.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                " - " + _contrat.Location.DateDebut.ToShortDateString() +
                " au " + _contrat.Location.DateFin.ToShortDateString() + ") - LLD 1er Loyer";

            objLigneGrille.MontantUnitaire = pu;
            // The duration is one period here, whatever the gap between DateDebut and DateFin. The
            // dates only appear in the label.
            objLigneGrille.Duree = 1; 
            objLigneGrille.NombreElement = nbitemLouer;
            objLigneGrille.QtyForLigneContrat = qty;
            // The base amount folds in the unit count. For example, a unit price of 150 with 4
            // rented units gives a base of 600.
            objLigneGrille.MontantBaseForLigneContrat = (pu * nbitemLouer);
            // The VAT rate and the discount come from the contract's TarificationLocationAuto, so
            // every item line of the contract gets the same rate and discount.
            objLigneGrille.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            objLigneGrille.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;
            objLigneGrille.IdItem = _it.IdItem;
            objLigneGrille.IdEvt = _contrat.Location.IdEvenement;
            // The grid line is created with a header id of zero, so at this stage it is not tied
            // to any header.
            objLigneGrille.IdFactEntete = 0;
            objLigneGrille.IdMasterEvt = _contrat.Location.IdMasterLocation;
            
            // Adding to the instance list is a side effect: each call adds exactly one grid line,
            // so calling twice for the same item stores it twice.
            this.m_LstLigneGrilleForBdd.Add(objLigneGrille);
            #endregion calcul pour enregsitrer dans la ligne de grille

            #region calcul pour enregistrement dans la ligneRapport
            objLigne = new LigneRapport();
            objLigne.TypeLigneRapport = objLigneGrille.TypeLigneGrille;
            objLigne.libelleLigne = nbitemLouer.ToString() +  "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                " - " + _contrat.Location.DateDebut.ToShortDateString() +
                " au " + _contrat.Location.DateFin.ToShortDateString() + ") - LLD 1er Loyer";
            objLigne.Quantite = objLigneGrille.QtyForLigneContrat;
            objLigne.PourcentageRemise = objLigneGrille.PourcentageReduction;
            // PrixUnitaireHT receives the base amount (price times units) and not pu. With
            // Quantite at 1, the unit price and the HT total are equal before the discount.
            objLigne.PrixUnitaireHT = objLigneGrille.MontantBaseForLigneContrat;
            objLigne.TauxTVA = objLigneGrille.TauxTvaLigne;
            objLigne.TotalLigneHT = objLigneGrille.MontantBaseForLigneContrat * objLigneGrille.QtyForLigneContrat;
            // The discount applies only when it is strictly above Const.MONTANT_ZERO and below
            // 100. At 100 or more the HT total stays undiscounted. Example: a base of 600 with a
            // 10 discount gives 600 × 0.9 = 540.
            if (objLigne.PourcentageRemise > Const.MONTANT_ZERO & objLigne.PourcentageRemise < 100)
            {
                objLigne.TotalLigneHT = objLigne.TotalLigneHT * (1 - (objLigne.PourcentageRemise / 100));
            }
            // VAT is computed on the discounted total. Example: 540 at a rate of 20 gives 540 × 20
            // / 100 = 108.
            objLigne.TotalLigneTva = objLigne.TotalLigneHT * objLigne.TauxTVA / 100;
            #endregion calcul pour enregistrement dans la ligneRapport

            return objLigne;
        }

        /// <summary>
        /// Création d'une ligne de contrat avec totalisation pour Location LLD LLD Suivant
        /// </summary>
        private LigneRapport CreateFactLigneLocWithTotal_LLDLoyerSuivant(ContratLocation _contrat, Item _it, 
            int _nbItem, OptionsPrinting _options)
        {
            LigneGrille objLigneGrille;

            LigneRapport objLigne;
            // Same layout as the first-rent line: the quantity is always one period, and the unit
            // count sits in the base amount.
            decimal qty = 1;

            int nbitemLouer = 1;
            // The price is the item's later-rent tariff. The rest of the calculation matches the
            // first-rent builder step for step.
            decimal pu = GetTarifLLD_LoyerSuivant_InFicheItem(_it, _contrat);
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                // As for the first rent, the stored unit count replaces the default of one only
                // when the item has an entry.
                nbitemLouer = _contrat.DicoQtyItemLouer[_it.IdItem];
            }


            #region calcul pour enregsitrer dans la ligne de grille

            objLigneGrille = new LigneGrille();

            objLigneGrille.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer;
            // The label ends in "LLD Loyer", which is how this line is told apart from the
            // first-rent line that carries the same item and dates.
            objLigneGrille.Libelle = "Location " + nbitemLouer.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                " - " + _contrat.Location.DateDebut.ToShortDateString() +
                " au " + _contrat.Location.DateFin.ToShortDateString() + ") - LLD Loyer";

            objLigneGrille.MontantUnitaire = pu;


            objLigneGrille.Duree = 1;
            objLigneGrille.NombreElement = nbitemLouer;
            objLigneGrille.QtyForLigneContrat = qty; 
            // The base amount is the later-rent price times the units. For example, 80 × 3 gives
            // 240.
            objLigneGrille.MontantBaseForLigneContrat = (pu * nbitemLouer);
           
            objLigneGrille.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            objLigneGrille.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;
            objLigneGrille.IdItem = _it.IdItem;
            objLigneGrille.IdEvt = _contrat.Location.IdEvenement;
            objLigneGrille.IdFactEntete = 0;
            objLigneGrille.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // This grid line joins the same shared list as the first-rent lines, so both kinds end
            // up together in m_LstLigneGrilleForBdd.
            this.m_LstLigneGrilleForBdd.Add(objLigneGrille);
            #endregion calcul pour enregsitrer dans la ligne de grille

            #region calcul pour enregistrement dans la ligneRapport
            objLigne = new LigneRapport();
            objLigne.TypeLigneRapport = objLigneGrille.TypeLigneGrille;
            objLigne.libelleLigne =  nbitemLouer.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                " - " + _contrat.Location.DateDebut.ToShortDateString() +
                " au " + _contrat.Location.DateFin.ToShortDateString() + ") - LLD Loyer";

            objLigne.Quantite = objLigneGrille.QtyForLigneContrat; 
            objLigne.PourcentageRemise = objLigneGrille.PourcentageReduction;
            // The unit price again carries the whole base amount, units included, and not the
            // per-unit tariff.
            objLigne.PrixUnitaireHT = objLigneGrille.MontantBaseForLigneContrat;
            objLigne.TauxTVA = objLigneGrille.TauxTvaLigne;
            // The report total is the base amount times the line quantity, as for the first rent.
            objLigne.TotalLigneHT = objLigneGrille.MontantBaseForLigneContrat *
                                    objLigneGrille.QtyForLigneContrat;
            // Same discount window as the first rent: strictly above Const.MONTANT_ZERO and below
            // 100.
            if (objLigne.PourcentageRemise > Const.MONTANT_ZERO & objLigne.PourcentageRemise < 100)
            {
                objLigne.TotalLigneHT = objLigne.TotalLigneHT * (1 - (objLigne.PourcentageRemise / 100));
            }
            // VAT is taken on the HT total after any discount. For example, 240 with no discount
            // at a rate of 10 gives 24.
            objLigne.TotalLigneTva = objLigne.TotalLigneHT * objLigne.TauxTVA / 100;
            #endregion calcul pour enregistrement dans la ligneRapport

            return objLigne;
        }
        #endregion private


        #region protected
        /// <summary>
        /// calcul le nombre de jour de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// </summary>
        protected decimal CalculQtyJours(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // The day count is a fractional number of days: partial days stay fractions and are
            // not rounded here.
            double nbJourTotal = 0;

            // An end exactly at midnight counts as covering that whole day, so one day is added
            // before subtracting. For example, Monday 00:00 to Wednesday 00:00 gives Thursday
            // 00:00 minus Monday 00:00, which is 3 days. Any other end time is used exactly.
            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            // Whole non-billable days are removed. For example, Friday 08:00 to Monday 00:00 spans
            // 3.667 days. With Saturday and Sunday not billed, the walk below counts 2, leaving
            // 1.667.
            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // A floor of 0.1 day keeps the quantity positive when the rental is very short or
            // mostly non-billable. For example, 3 days minus 5 non-billable days gives 0.1, not
            // −2.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            return Convert.ToDecimal(nbJourTotal);
        }



        /// <summary>
        /// calcul le nombre de jour à ne pas facturer en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// Si _it rempli : on recalcul sur la base d'une période de non facturable propre à un item donné
        /// </summary>
        private int CalculNbJoursNonFacturables(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Counts one per calendar step from DateDebut to DateFin. A step counts when its date
            // falls in a non-billable period, or when its weekday is marked as not billed in the
            // options.
            int nbJourTotal = 0;
            DateTime CurrentTime = _contrat.Location.DateDebut;
            DateTime EndTime = _contrat.Location.DateFin;

            // The walk keeps DateDebut's time of day and includes an end that is reached exactly.
            // For example, from Friday 08:00 to Monday 00:00 the steps are Friday, Saturday and
            // Sunday at 08:00. Monday at 08:00 is past the end, so Monday is not examined.
            while (CurrentTime <= EndTime)
            {
                // A date inside a non-billable period counts once and its weekday is not checked.
                // Otherwise the weekday tests apply, and since a date has a single weekday, each
                // step adds at most one.
                if (!CurrentDateEstDansPeriodeNonFacturable(CurrentTime, _contrat, _it))
                {
                    // on facture = 0j
                    if (!_options.LundiEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Monday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.MardiEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Tuesday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.MercrediEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Wednesday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.JeudiEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Thursday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.VendrediEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Friday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.SamediEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Saturday)
                    {
                        nbJourTotal += 1;
                    }
                    if (!_options.DimancheEstAFacturer & CurrentTime.Date.DayOfWeek == DayOfWeek.Sunday)
                    {
                        nbJourTotal += 1;
                    }
                }
                else
                {
                    // c'est une date de non facturable
                    nbJourTotal += 1;
                }
                // AddDays moves by exactly 24 hours, so every step keeps the start's time of day.
                CurrentTime = CurrentTime.AddDays(1);
            }
            // The result is an integer number of days. The callers subtract it from a fractional
            // duration.
            return nbJourTotal;
        }

        /// <summary>
        /// Controle si la date en cours est un jour de non facturable
        /// </summary>
        private bool CurrentDateEstDansPeriodeNonFacturable(DateTime _CurrentDate, ContratLocation _contrat, Item _it)
        {
            bool isnonFact = false;
            // With no period list, or an empty one, no date is ever non-billable.
            if (_contrat.lstPeriodeNonFacturableImpactantLoc != null && _contrat.lstPeriodeNonFacturableImpactantLoc.Count > 0)
            {
                foreach (PeriodeNonFacturable objPeriode in _contrat.lstPeriodeNonFacturableImpactantLoc)
                {
                    // Both bounds are inclusive and are compared as full date-times, time of day
                    // included. A step at 08:00 on a period's last day falls outside if that
                    // period ends at 00:00 that day.
                    if (_CurrentDate >= objPeriode.DateDebutArretFacturation &&
                        _CurrentDate <= objPeriode.DateFinArretFacturation)
                    {
                        // A period tied to an item (IdItem above zero) only counts for that item
                        // when an item is given. A period with IdItem zero or less counts for
                        // every item.
                        if (_it != null && objPeriode.IdItem > 0)
                        {
                            if (objPeriode.IdItem == _it.IdItem)
                            {
                                return true;
                            }
                        }
                        else
                        {
                            // This branch is taken when no item is given or the period is not
                            // item-specific. Without an item, every period whose dates match
                            // counts, item-specific ones included.
                            return true;
                        }
                    }
                } 
            }
            // Reached only when no period covered the date, so the result here is false.
            return isnonFact;
        }


        protected decimal GetQtyTarifBaseSelonFrequence(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            decimal retVal;
            // Zero is returned when there is no automatic location tariff, or when its frequency
            // matches none of the cases below.
            retVal = 0;


            if (_contrat.Tarification_2018.TarificationLocationAuto != null)
            {
                // The frequency is compared as a short against the FrequenceTarificationEnum
                // values. Each case calls one quantity method for the same contract, options and
                // item.
                switch (_contrat.Tarification_2018.TarificationLocationAuto.FrequenceTarifBase)
                {
                    case (short)FrequenceTarificationEnum.Demi_Heure:

                        // With ArrondirQtyUnitaire set, any fraction is rounded up to the next
                        // whole unit. For example, 3.2 half-hours becomes 4. Without it, the
                        // fractional quantity is billed as computed.
                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyDemiHeure(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyDemiHeure(_contrat, _options, _it);
                        }
                        break;
                    case (short)FrequenceTarificationEnum.Heure:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyHeure(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyHeure(_contrat, _options, _it);
                        }
                        break;
                    case (short)FrequenceTarificationEnum.Demi_Journee:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyDemiJour(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyDemiJour(_contrat, _options, _it);
                        }
                        break;

                    #region tarif à la journée
                    // The day tariff bills the fractional day count from CalculQtyJours. Rounding
                    // up turns 1.667 days into 2.
                    case (short)FrequenceTarificationEnum.Jour:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyJours(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyJours(_contrat, _options, _it);
                        }
                        break;
                    // The TTC day frequency uses exactly the same quantity as the plain day
                    // frequency. Any difference between them has to come from pricing elsewhere.
                    case (short)FrequenceTarificationEnum.Jour_TTC:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyJours(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyJours(_contrat, _options, _it);
                        }
                        break;

                    // The multi-day frequencies divide the day count by the block size. For
                    // example, 5 days on a two-day tariff gives 2.5, or 3 when rounding up.
                    case (short)FrequenceTarificationEnum.Deux_Jour:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQty2Jour(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQty2Jour(_contrat, _options, _it);
                        }
                        break;


                    case (short)FrequenceTarificationEnum.Trois_Jour:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQty3Jour(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQty3Jour(_contrat, _options, _it);
                        }
                        break;

                    case (short)FrequenceTarificationEnum.Quatre_Jour:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQty4Jour(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQty4Jour(_contrat, _options, _it);
                        }
                        break;
                    case (short)FrequenceTarificationEnum.Cinq_Jour:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQty5Jour(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQty5Jour(_contrat, _options, _it);
                        }
                        break;

                    // The weekend quantity comes from CalculNbJourFacturableInWeekend's day count,
                    // halved.
                    case (short)FrequenceTarificationEnum.Weekend:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyWeekendFacturable(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyWeekendFacturable(_contrat, _options, _it);
                        }
                        break;

                    // The week quantity is the billable day count divided by 7. For example, 10
                    // days gives 1.43, or 2 when rounding up.
                    case (short)FrequenceTarificationEnum.Semaine:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtySemaine(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtySemaine(_contrat, _options, _it);
                        }
                        break;
                    #endregion tarif à la journée
                    #region autre
                    // Month and quarter quantities depend on AppContext.NbJourMois, and, unlike
                    // the day-based methods, they apply no 0.1 floor.
                    case (short)FrequenceTarificationEnum.Mois:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyMois(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyMois(_contrat, _options, _it);
                        }
                        break;

                    case (short)FrequenceTarificationEnum.Trimestre:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyTrimestre(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyTrimestre(_contrat, _options, _it);
                        }
                        break;

                    // The year quantity treats a count of exactly 365 or 366 days as one year.
                    // Other counts are divided by 365.
                    case (short)FrequenceTarificationEnum.Annee:

                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                        {
                            retVal = Math.Ceiling(this.CalculQtyAnnee(_contrat, _options, _it));
                        }
                        else
                        {
                            retVal = this.CalculQtyAnnee(_contrat, _options, _it);
                        }
                        break;
                        #endregion autre
                }
            }

            return retVal;
        }

        /// <summary>
        /// Calcul le nombre de jour de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// Retourner une qty en demi heure mini
        /// </summary>
        protected decimal CalculQtyDemiHeure(ContratLocation _contrat, OptionsPrinting _options, 
            Item _it)
        {
            // Builds an hour total from the hours billed per day, subtracts non-billable hours,
            // and doubles the result to get half-hours.
            double nbJourTotal = 0;
            decimal retVal = 0;
            double valJournee = 0;
            double demiJourneeDernierJour = 0;
            TimeSpan dureeLocation;

            // Same midnight rule as the day count: an end at 00:00:00 covers that whole day.
            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                dureeLocation = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut);
            }
            else
            {
                dureeLocation = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut);
            }

            // Days is the whole-day part of the duration. valJournee keeps only the leftover
            // fraction, which is zero exactly when the duration is a whole number of days.
            nbJourTotal = dureeLocation.Days;
            valJournee = dureeLocation.TotalDays - dureeLocation.Days;

            // The hours billed per day come from the options' billing window on the start date,
            // capped by AppContext.NbHeureParJour.
            TimeSpan nbheurejournee = GetNbHeureMaxParJour(_contrat, _options);
            double nbheureMax = nbheurejournee.TotalHours;


            // For a whole number of days, every day is billed at the daily maximum. For example, 3
            // days at 10 hours gives 30 hours.
            if (valJournee == 0)
            {
                retVal = Convert.ToDecimal(nbheureMax * nbJourTotal);
            }
            else
            {
                // For a partial duration, the hours are summed in three parts: the hours counted
                // for the first day, the intermediate days at the daily maximum, and the hours
                // counted for the last day.
                double demiJourneepremierJour = CalculHeurePremierJour(_contrat, _options);
                demiJourneeDernierJour = CalculHeureDernierJour(_contrat, _options);
                int nbJourneeIntermediaire = CalculJourneeEntrePremieretDernierJour(_contrat, _options);
                retVal = Convert.ToDecimal((demiJourneepremierJour) + (nbJourneeIntermediaire * nbheureMax) + (demiJourneeDernierJour));
            }

            // Non-billable hours are subtracted before doubling, and no floor is applied, so the
            // total can drop to zero or below.
            retVal = retVal - this.CalculNbHeureNonFacturables(_contrat, _options, _it);

            // Hours are turned into half-hours. For example, 30 billable hours gives 60.
            return retVal * 2;
        }


        /// <summary>
        /// Calcul le nombre de jour de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// Retourner une qty en heure mini
        /// </summary>
        protected decimal CalculQtyHeure(ContratLocation _contrat, OptionsPrinting _options,
            Item _it)
        {
            // Same calculation as the half-hour method, returned as hours without doubling.
            double nbJourTotal = 0;
            decimal retVal = 0;
            double valJournee = 0;
            double demiJourneeDernierJour = 0;
            TimeSpan dureeLocation;

            // An end at exactly midnight is extended to the end of that day, as in the other
            // quantity methods.
            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                dureeLocation = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut);
            }
            else
            {
                dureeLocation = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut);
            }

            nbJourTotal = dureeLocation.Days;
            valJournee = dureeLocation.TotalDays - dureeLocation.Days;

            TimeSpan nbheurejournee = GetNbHeureMaxParJour(_contrat, _options);
            double nbheureMax = nbheurejournee.TotalHours;


            // A whole-day duration is billed as the daily maximum hours times the number of days.
            // For example, 2 days with an 8-hour window gives 16.
            if (valJournee == 0)
            {
                retVal = Convert.ToDecimal(nbheureMax * nbJourTotal);
            }
            else
            {
                // A partial duration adds the first-day hours, full intermediate days at the
                // maximum, and the last-day hours.
                double demiJourneepremierJour = CalculHeurePremierJour(_contrat, _options);
                demiJourneeDernierJour = CalculHeureDernierJour(_contrat, _options);

                int nbJourneeIntermediaire = CalculJourneeEntrePremieretDernierJour(_contrat, _options);
                retVal = Convert.ToDecimal((demiJourneepremierJour) + (nbJourneeIntermediaire * nbheureMax) + (demiJourneeDernierJour));
            }

            // After subtracting non-billable hours the value is returned as is, with no minimum,
            // so callers may get zero or a negative number.
            retVal = retVal - this.CalculNbHeureNonFacturables(_contrat, _options, _it);

            return retVal;
        }


        /// <summary>
        /// Calcul le nombre de jour de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// Retourner une qty en demi journée mini
        /// </summary>
        protected decimal CalculQtyDemiJour(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Counts half-days: two per whole day, with the first and last days contributing their
            // own half-day counts when the duration is partial.
            double nbJourTotal = 0;
            decimal retVal = 0;
            double valJournee = 0;
            TimeSpan dureeLocation;

            // A midnight end again adds one day, so Monday 00:00 to Tuesday 00:00 gives 2 whole
            // days.
            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                dureeLocation = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut);
            }
            else
            {
                dureeLocation = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut);
            }

            nbJourTotal = dureeLocation.Days;
            valJournee = dureeLocation.TotalDays - dureeLocation.Days;

            // For a whole number of days, each day is two half-days. For example, 3 days gives 6.
            if (valJournee == 0)
            {
                retVal = Convert.ToDecimal(nbJourTotal * 2);
            }
            else
            {
                // A partial duration sums the first-day half-days, two per intermediate day, and
                // the last-day half-days, all as integers.
                int demiJourneepremierJour = CalculDemiJourneePremierJour(_contrat, _options);
                int demiJourneeDernierJour = CalculDemiJourneeDernierJour(_contrat, _options);
                int nbJourneeIntermediaire = CalculJourneeEntrePremieretDernierJour(_contrat, _options);
                retVal = (demiJourneepremierJour) + (nbJourneeIntermediaire * 2) + (demiJourneeDernierJour);
            }

            // Non-billable half-days are removed with no floor, so the result can reach zero or
            // below.
            retVal -= this.CalculNbDemiJourneeNonFacturables(_contrat, _options, _it);

            return retVal;
        }

        /// <summary>
        /// Retourner la quantité en jour 2
        /// </summary>
        protected decimal CalculQty2Jour(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days and converts it to two-day blocks.
            double nbJourTotal = 0;

            // The midnight end rule is the same as in CalculQtyJours.
            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            // The whole non-billable days from the weekday and period walk are removed first.
            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // The 0.1-day floor applies before dividing, so the smallest result here is 0.05 of a
            // block.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 5 billable days gives 2.5 two-day blocks, and 0.75 day gives 0.375.
            return Convert.ToDecimal(nbJourTotal / 2);
        }


        /// <summary>
        /// Retourner la quantité en jour 3
        /// </summary>
        protected decimal CalculQty3Jour(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days and converts it to three-day blocks.
            double nbJourTotal = 0;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);
            
            // With the floor applied before the division, the smallest result is 0.1 / 3, about
            // 0.033 of a block.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 7 billable days gives 7 / 3, about 2.33 three-day blocks.
            return Convert.ToDecimal(nbJourTotal / 3);
        }


        /// <summary>
        /// Retourner la quantité en jour 4
        /// </summary>
        protected decimal CalculQty4Jour(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days and converts it to four-day blocks.
            double nbJourTotal = 0;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);
            
            // The minimum is 0.1 / 4 = 0.025 of a block, since the floor comes before the
            // division.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 10 billable days gives 2.5 four-day blocks.
            return Convert.ToDecimal(nbJourTotal / 4);
        }


        /// <summary>
        /// Retourner la quantité en jour 5
        /// </summary>
        protected decimal CalculQty5Jour(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days and converts it to five-day blocks.
            double nbJourTotal = 0;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // The minimum is 0.1 / 5 = 0.02 of a block, since the floor comes before the division.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 12 billable days gives 2.4 five-day blocks.
            return Convert.ToDecimal(nbJourTotal / 5);
        }

        /// <summary>
        /// Calcul le nombre de jour de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// </summary>
        protected decimal CalculQtyWeekendFacturable(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // The billable weekend days are counted elsewhere. Here they only get a floor and are
            // halved, so two days make one weekend.
            double nbJourTotal = CalculNbJourFacturableInWeekend(_contrat, _options, _it); 

            // The 0.1 floor keeps a rental with no billable weekend day from coming out as zero,
            // so the smallest result is 0.05.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 4 billable weekend days gives 2 weekends, and 3 gives 1.5.
            return Convert.ToDecimal(nbJourTotal / 2);
        }


        /// <summary>
        /// Calcul le nombre de semaine de location en prenant en compte les parametres suivants :
        /// - dates début et fin de location
        /// - paramétrage pour savoir si on facture les jours non ouvrés (samedi et dimanche)
        /// </summary>
        protected decimal CalculQtySemaine(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days, less the non-billable days, and converts it to weeks.
            double nbJourTotal = 0;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            // The non-billable days are taken out before the floor and the division.
            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // The floor keeps the smallest result at 0.1 / 7, about 0.014 of a week.
            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // For example, 14 billable days gives exactly 2 weeks, and 10 gives about 1.43.
            return Convert.ToDecimal(nbJourTotal / 7);
        }


        /// <summary>
        /// Retourner la quantité en mois de location en prenant en compte le param AppContext.NbJourMois
        /// </summary>
        protected decimal CalculQtyMois(
        ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days, less the non-billable days, and divides by the
            // configured month length.
            double nbjourTotal;
            double qtyMois;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbjourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbjourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            // No floor is applied after the subtraction, so a rental that is entirely non-billable
            // yields zero or a negative month count.
            nbjourTotal = nbjourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // For example, 45 days with NbJourMois at 30 gives 1.5 months. A NbJourMois of zero
            // makes the double division give infinity or NaN, and Convert.ToDecimal then throws an
            // OverflowException.
            qtyMois = nbjourTotal / (double)_contrat.AppContext.NbJourMois;
            return Convert.ToDecimal(qtyMois);
        }


        /// <summary>
        /// Retourner la quantité en trimestre de location en prenant en compte le param AppContext.NbJourMois
        /// </summary>
        protected decimal CalculQtyTrimestre(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // A quarter is taken as three configured months, not as calendar quarters.
            double nbjourTotal;
            double doubleQty;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbjourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbjourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            nbjourTotal = nbjourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            // The day count is first turned into months with NbJourMois. The zero-length case
            // behaves as in CalculQtyMois.
            doubleQty = nbjourTotal / (double)_contrat.AppContext.NbJourMois;

            // For example, 90 days with NbJourMois at 30 gives 3 months, which is 1 quarter. There
            // is no floor.
            return Convert.ToDecimal(doubleQty / 3);
        }


        /// <summary>
        /// Retourner la quantité en année de location 
        /// </summary>
        protected decimal CalculQtyAnnee(
            ContratLocation _contrat,
            OptionsPrinting _options,
            Item _it)
        {
            // Measures the duration in days, less the non-billable days, and converts it to years
            // based on 365 days.
            double nbJourTotal;

            if (_contrat.Location.DateFin.Hour == 0 && _contrat.Location.DateFin.Minute == 0 && _contrat.Location.DateFin.Second == 0)
            {
                nbJourTotal = _contrat.Location.DateFin.AddDays(1).Subtract(_contrat.Location.DateDebut).TotalDays;
            }
            else
            {
                nbJourTotal = _contrat.Location.DateFin.Subtract(_contrat.Location.DateDebut).TotalDays;
            }

            nbJourTotal = nbJourTotal - CalculNbJoursNonFacturables(_contrat, _options, _it);

            if (nbJourTotal < 0.1)
            {
                nbJourTotal = 0.1;
            }

            // A count of exactly 365 or 366 days bills as one year, so a leap year is not billed
            // as 366/365. The equality only matches whole-day counts.
            if (nbJourTotal == 365 || nbJourTotal == 366)
            {
                return Convert.ToDecimal(1);
            }
            else
            {
                // Every other count is divided by 365. For example, 730 days gives 2 and 183 days
                // gives about 0.501.
                return Convert.ToDecimal(nbJourTotal / 365);
            }
        }


        /// <summary>
        /// GetNbHeureMaxParJour
        /// </summary>
        private TimeSpan GetNbHeureMaxParJour(ContratLocation _contrat, 
            OptionsPrinting _options)
        {
            // Both reference times sit on the rental's start date and take the hour and minute of
            // the options' daily billing window, with seconds at zero.
            DateTime DateDebutReference = new DateTime(_contrat.Location.DateDebut.Year, _contrat.Location.DateDebut.Month, _contrat.Location.DateDebut.Day,
                        _options.HeureDebutFacturationJour.Value.Hour, _options.HeureDebutFacturationJour.Value.Minute, 0);

            DateTime DateFinReference = new DateTime(_contrat.Location.DateDebut.Year, _contrat.Location.DateDebut.Month, _contrat.Location.DateDebut.Day,
                _options.HeureFinFacturationJour.Value.Hour, _options.HeureFinFacturationJour.Value.Minute, 0);

            // A window ending at midnight (hour and minute zero) is read as the end of the day, so
            // the end moves to the next day. A window from 08:00 to 00:00 gives 16 hours, and one
            // from 00:00 to 00:00 gives 24.
            if (_options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Hour == 0 && _options.HeureFinFacturationJour.Value.Minute == 0)
            {
                DateFinReference = DateFinReference.AddDays(1);
            }

            //Nombre d'heure facturée : Normalement 24h
            TimeSpan NbHeureMaxParJour = DateFinReference.Subtract(DateDebutReference);


            //Controle si l'on utilise pas les heures d'ouverture/fermeture sinon on prend l'intégralité du jour, donc 24h
            decimal tempresultat = _contrat.AppContext.NbHeureParJour - Convert.ToInt32(_contrat.AppContext.NbHeureParJour);

            //Si nb d'heure supérieur au nb d'heure max noumer dans le paramétrage Ex 24h
            if ((decimal)NbHeureMaxParJour.TotalHours > _contrat.AppContext.NbHeureParJour)
                NbHeureMaxParJour = new TimeSpan(Convert.ToInt32(_contrat.AppContext.NbHeureParJour), Convert.ToInt32(60 * tempresultat), 0);

            // When the window is longer than NbHeureParJour, the result becomes NbHeureParJour
            // split into hours and a minute offset. Convert.ToInt32 rounds half to even, so 7.5
            // gives 8 hours and −30 minutes (7 h 30), and 8.5 gives 8 hours and +30 minutes (8 h
            // 30).
            return NbHeureMaxParJour;
        }


        #endregion protected


    }
}
