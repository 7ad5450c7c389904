/*
 * Builds the extra invoice lines of rental contracts and sums the Arrhes and Acompte amounts
 * across a master contract's sub-contracts. The extra lines are fixed fees, manually entered lines
 * and insurance. Each line builder fills a LigneGrille, appends it to the instance list
 * m_LstLigneGrilleForBdd, and derives a LigneRapport whose HT total is base amount times quantity
 * and whose TVA is that total times the rate over 100. The fee builders only return their report
 * line to the caller. The manual and insurance builders add their line to the passed
 * LigneRapportList and add the amounts to complement totals on the contract, and on the master
 * either directly or through ConstruitLignesAssuranceLoc. The manual, insurance, Arrhes and
 * Acompte passes skip contracts whose tarification mode is TARIF_LOC_IMMO.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;
using MySql.Data.MySqlClient;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        /// <summary>
        /// Builds a one-unit fee line from the immo tarification's MontantFraisDivers. Unlike the
        /// TP fee builders below, it puts the quantity in ValeurCol10 and the unit amount in
        /// ValeurCol11, and its label carries no event number. The grid line is appended to
        /// m_LstLigneGrilleForBdd, but the report line is only returned, so adding it to a report
        /// list or to any totals is up to the caller.
        /// </summary>
        protected LigneRapport CreateLigneFraisDiversImmo(ContratLocation _contrat, TarificationSpecifImmo _t)
        {
            // The quantity is fixed at one, so every total on this line equals the unit amount: a
            // fee of 35 gives 35.00 in both the unit and the total columns.
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.ValeurCol1 = "Supplément frais divers ";
            ligne.ValeurCol10 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol11 = string.Format("{0:0.00}", _t.MontantFraisDivers);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.MontantFraisDivers * nbrJours));
            // Convert.ToString keeps the decimal's own scale rather than two fixed places, so an
            // amount of 12.5 is written "12.5" here while ValeurCol12 shows "12.50".
            ligne.TotalLigne = Convert.ToString(_t.MontantFraisDivers * nbrJours);

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisDivers;
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.MontantFraisDivers;
            ligne.Duree = nbrJours;

            ligne.QtyForLigneContrat = nbrJours;
            ligne.MontantBaseForLigneContrat = _t.MontantFraisDivers;
            // Requires Tarification_2018 and its TarificationLocationAuto to be set, because the
            // VAT rate is read there even though the amount comes from the immo tarification.
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            // IdItem and IdFactEntete stay at 0, and the line is linked only through IdEvt and
            // IdMasterEvt.
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;

            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // The grid line is appended before the report line is built, so the grid list keeps it
            // even if the caller discards the returned report line.
            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            // HT total is the base amount times the quantity: with quantity 1 and a base of 35 the
            // result is 35.
            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            // PourcentageReduction was set to 0 above, so this branch leaves the total unchanged
            // here. Only a rate strictly between 0 and 100 applies, and a rate of 10 would turn
            // 100 into 90.
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            // TVA is taken from the possibly discounted HT total: 35 at a rate of 20 gives 7.
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }
        /// <summary>
        /// Builds the FraisMiseEnService line from the TP tarification. It puts the quantity in
        /// ValeurCol9 and the unit price in ValeurCol10 and leaves ValeurCol11 unset. The
        /// Nettoyage, Carburant, Reparation and Divers builders that follow use the same layout and
        /// differ only in type, label and source amount.
        /// </summary>
        protected LigneRapport CreateLigneFraisMiseEnRoute(ContratLocation _contrat, TarificationSpecifMaterielTP _t)
        {
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisMiseEnRoute;
            // The label embeds the event id, so event 412 gives "Frais de mise en service (n°
            // 412)"; Libelle copies this text below.
            ligne.ValeurCol1 = "Frais de mise en service (n° " + _contrat.Location.IdEvenement.ToString() + ")";
            ligne.ValeurCol9 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol10 = string.Format("{0:0.00}", _t.FraisMiseEnService);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.FraisMiseEnService * nbrJours));
            // As in the immo builder, Convert.ToString keeps the decimal's scale instead of fixing
            // two places.
            ligne.TotalLigne = Convert.ToString(_t.FraisMiseEnService * nbrJours);
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.FraisMiseEnService;
            // The base amount mirrors the unit amount, so the report line's HT total is
            // FraisMiseEnService times one.
            ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
            ligne.QtyForLigneContrat = nbrJours;
            ligne.Duree = nbrJours;
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;
            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // Only the grid line is stored here. The returned report line changes no contract
            // total unless the caller adds it.
            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            // With quantity 1 and a reduction of 0 the HT total equals the fee: 80 at a rate of 20
            // gives 80 HT and 16 TVA.
            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }
        
        /// <summary>
        /// Builds the FraisNettoyage line with the same column layout and one-unit quantity as the
        /// FraisMiseEnService line.
        /// </summary>
        protected LigneRapport CreateLigneFraisNettoyage(ContratLocation _contrat, TarificationSpecifMaterielTP _t)
        {
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisNettoyage;
            // The event id goes into the label, so event 412 reads "Nettoyage (n° 412)".
            ligne.ValeurCol1 = "Nettoyage (n° " + _contrat.Location.IdEvenement.ToString() + ")";
            ligne.ValeurCol9 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol10 = string.Format("{0:0.00}", _t.FraisNettoyage);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.FraisNettoyage * nbrJours));
            ligne.TotalLigne = Convert.ToString(_t.FraisNettoyage * nbrJours);
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.FraisNettoyage;
            ligne.Duree = nbrJours;
            ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
            ligne.QtyForLigneContrat = nbrJours;
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;
            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            // No rounding is applied: a fee of 45 at a rate of 5.5 gives 45 HT and 2.475 TVA.
            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }
        /// <summary>
        /// Builds the FraisCarburant line with the same layout and a quantity of one.
        /// </summary>
        protected LigneRapport CreateLigneFraisCarburant(ContratLocation _contrat, TarificationSpecifMaterielTP _t)
        {
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisCarburant;
            ligne.ValeurCol1 = "Carburant (n° " + _contrat.Location.IdEvenement.ToString() + ")";
            ligne.ValeurCol9 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol10 = string.Format("{0:0.00}", _t.FraisCarburant);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.FraisCarburant * nbrJours));
            ligne.TotalLigne = Convert.ToString(_t.FraisCarburant * nbrJours);
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.FraisCarburant;
            ligne.Duree = nbrJours;
            ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
            ligne.QtyForLigneContrat = nbrJours;
            // Every fee line takes the rate of the contract's TarificationLocationAuto, so
            // changing that rate reprices all of them at the next build.
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;
            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }
        
        /// <summary>
        /// Builds the FraisReparation line. The amount is used as given, so a negative value yields
        /// a negative line and negative TVA.
        /// </summary>
        protected LigneRapport CreateLigneFraisReparation(ContratLocation _contrat, TarificationSpecifMaterielTP _t)
        {
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisReparation;
            ligne.ValeurCol1 = "Réparation (n° " + _contrat.Location.IdEvenement.ToString() + ")";
            ligne.ValeurCol9 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol10 = string.Format("{0:0.00}", _t.FraisReparation);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.FraisReparation * nbrJours));
            ligne.TotalLigne = Convert.ToString(_t.FraisReparation * nbrJours);
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.FraisReparation;
            ligne.Duree = nbrJours;
            ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
            ligne.QtyForLigneContrat = nbrJours;
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;
            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            // A repair amount of 150 at a rate of 20 gives 150 HT and 30 TVA on the returned line.
            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }

        /// <summary>
        /// Builds the FraisDivers line for a TP tarification. It shares the grid type
        /// GrilleComplement_TarifSpecifique_FraisDivers with CreateLigneFraisDiversImmo, so
        /// filtering by type returns lines from both builders.
        /// </summary>
        protected LigneRapport CreateLignefraisDivers(ContratLocation _contrat, TarificationSpecifMaterielTP _t)
        {
            Decimal nbrJours = 1;

            LigneGrille ligne = new LigneGrille();

            ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FraisDivers;
            ligne.ValeurCol1 = "Frais divers (n° " + _contrat.Location.IdEvenement.ToString() + ")";
            ligne.ValeurCol9 = string.Format("{0:0.00}", nbrJours);
            ligne.ValeurCol10 = string.Format("{0:0.00}", _t.FraisDivers);
            ligne.ValeurCol12 = string.Format("{0:0.00}", (_t.FraisDivers * nbrJours));
            ligne.TotalLigne = Convert.ToString(_t.FraisDivers * nbrJours);
            ligne.Libelle = ligne.ValeurCol1;
            ligne.MontantUnitaire = _t.FraisDivers;
            ligne.Duree = nbrJours;
            ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
            ligne.QtyForLigneContrat = nbrJours;
            ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            ligne.PourcentageReduction = 0;
            ligne.IdItem = 0;
            ligne.IdEvt = _contrat.Location.IdEvenement;
            ligne.IdFactEntete = 0;
            ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(ligne);

            LigneRapport lignerap = new LigneRapport()
            {
                TypeLigneRapport = ligne.TypeLigneGrille,
                libelleLigne = ligne.Libelle,
                Quantite = ligne.QtyForLigneContrat,
                PourcentageRemise = ligne.PourcentageReduction,
                PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                TauxTVA = ligne.TauxTvaLigne,
            };

            // A FraisDivers of 12.40 at a rate of 20 gives 12.40 HT and 2.48 TVA.
            lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
            if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
            lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
            return lignerap;
        }
        /// <summary>
        /// Adds the manually entered complement lines of every non-immo contract of the master.
        /// Each LigneComplementFacture of type LigneManuelle becomes a grid line and a report line,
        /// and its amount is added to both the contract's and the master's complement totals.
        /// Entries of any other type match no case and add nothing. This method only adds to those
        /// totals and never resets them.
        /// </summary>
        private void ConstruitLignesSaisiesManuellement(MasterContratLocation _MasterContrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            LigneRapport lignerap;
            LigneGrille ligne;

            Decimal TauxTVA;
            // A null or empty contract list leaves everything unchanged. A contract is also
            // skipped when its Tarification_2018 is null, its mode is immo, or its complement list
            // is null or empty.
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                foreach (ContratLocation _contrat in _MasterContrat.lstContratLoc)
                {
                    if (_contrat.Tarification_2018 != null)
                    {
                        if (_contrat.Tarification_2018.ModeTarification != Tarification_2018.TYPE_TARIFICATION_2018.TARIF_LOC_IMMO)
                        {
                            if (_contrat.ListLigneComplementFacture != null && _contrat.ListLigneComplementFacture.Count > 0)
                            {
                                foreach (LigneComplementFacture ligneComplement in _contrat.ListLigneComplementFacture)
                                {
                                    // A fresh grid line is created for every entry, but only the
                                    // LigneManuelle case fills and stores it.
                                    ligne = new LigneGrille();

                                    switch (ligneComplement.TypeLigne)
                                    {
                                        case (short)EnumTypeLigneComplFacture.LigneManuelle:
                                            {
                                                ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_LigneManuelle;
                                                ligne.ValeurCol1 = ligneComplement.Libelle;
                                                ligne.ValeurCol9 = string.Format("{0:0.00}", ligneComplement.Qty);
                                                ligne.ValeurCol10 = string.Format("{0:0.00}", ligneComplement.MontantUnitaireHT);
                                                // A reduction flips the sign of the stored unit
                                                // amount while ValeurCol10 keeps the positive
                                                // figure. A reduction of 15.00 on quantity 2 shows
                                                // 15.00 as the unit price and -30.00 as the total.
                                                if (ligneComplement.EstReduction)
                                                    ligne.MontantUnitaire = 0 - ligneComplement.MontantUnitaireHT;
                                                else
                                                    ligne.MontantUnitaire = ligneComplement.MontantUnitaireHT;
                                                ligne.Libelle = ligne.ValeurCol1;
                                                ligne.Duree = ligneComplement.Qty;

                                                // Falls back to a rate of 20 when the contract's
                                                // rate is 0 or negative; a positive rate such as 5.5
                                                // is used as is.
                                                TauxTVA = (Decimal)20;
                                                if (_contrat.Tarification_2018.TarificationLocationAuto.TauxTVA > 0)
                                                    TauxTVA = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;

                                                ligne.QtyForLigneContrat = ligneComplement.Qty;
                                                ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire;
                                                ligne.TauxTvaLigne = TauxTVA;
                                                ligne.PourcentageReduction = 0;
                                                ligne.IdItem = 0;
                                                ligne.IdEvt = _contrat.Location.IdEvenement;
                                                ligne.IdFactEntete = 0;
                                                ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;
                                                // NumLigne is copied onto the grid line, which ties
                                                // it to the complement entry it was built from.
                                                ligne.IdLigneManuelle = ligneComplement.NumLigne;

                                                // Both display totals use the signed unit amount
                                                // times Qty, formatted with two decimals.
                                                ligne.ValeurCol12 = string.Format("{0:0.00}", (ligne.MontantUnitaire * ligneComplement.Qty));
                                                ligne.TotalLigne = string.Format("{0:0.00}", (ligne.MontantUnitaire * ligneComplement.Qty));

                                                m_LstLigneGrilleForBdd.Add(ligne);

                                                lignerap = new LigneRapport();

                                                // When prices are hidden, the report line's amounts
                                                // are zero. The totals below are taken from the grid
                                                // line, so a hidden manual line still contributes its
                                                // real amount, like the insurance lines.
                                                if (_options.AfficherTarif)
                                                {
                                                    lignerap.TypeLigneRapport = ligne.TypeLigneGrille;
                                                    lignerap.libelleLigne = ligne.Libelle;
                                                    lignerap.Quantite = ligne.QtyForLigneContrat;
                                                    lignerap.PourcentageRemise = ligne.PourcentageReduction;
                                                    lignerap.PrixUnitaireHT = ligne.MontantBaseForLigneContrat;
                                                    lignerap.TauxTVA = ligne.TauxTvaLigne;

                                                    // Same total rule as the fee builders. With a
                                                    // reduction of 0, a unit amount of -15 on quantity 2
                                                    // gives -30 HT and -6 TVA at a rate of 20.
                                                    lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
                                                    if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                                                        lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
                                                    lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;
                                                }
                                                else
                                                {
                                                    // The label and quantity stay visible while every
                                                    // amount and rate is set to zero.
                                                    lignerap.TypeLigneRapport = ligne.TypeLigneGrille;
                                                    lignerap.libelleLigne = ligne.Libelle;
                                                    lignerap.Quantite = ligne.QtyForLigneContrat;
                                                    lignerap.PourcentageRemise = 0;
                                                    lignerap.PrixUnitaireHT = 0;
                                                    lignerap.TauxTVA = 0;
                                                    lignerap.TotalLigneHT = 0;
                                                    lignerap.TotalLigneTva = 0;
                                                }
                                                _lstLigneRapport.Add(lignerap);
                                                // The same HT and TVA are added to the contract and
                                                // to the master. With two contracts each holding one
                                                // line of 100 at 20, the master gains 200 HT and 40
                                                // TVA.
                                                Decimal totalHT = ligne.MontantBaseForLigneContrat * ligne.QtyForLigneContrat;
                                                Decimal totalTva = totalHT * ligne.TauxTvaLigne / 100;
                                                _contrat.ToTalHTBloComplement += totalHT;
                                                _contrat.TotalTvaComplement += totalTva;
                                                _MasterContrat.ToTalHTBlocComplement += totalHT;
                                                _MasterContrat.TotalTvaComplement += totalTva;
                                                break;
                                            }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Builds insurance lines for each eligible contract and rolls each contract's insurance
        /// totals into the master's complement totals. A contract is eligible when its tarification
        /// exists and has a positive mode other than TARIF_LOC_IMMO. The per-item tariff path runs
        /// when UseAssuranceDefinieInFicheItem is true; otherwise the percentage path runs.
        /// </summary>
        private void ConstruitLignesAssuranceLoc(MasterContratLocation _MasterContrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                foreach (ContratLocation _contrat in _MasterContrat.lstContratLoc)
                {
                    if (_contrat.Tarification_2018 != null && _contrat.Tarification_2018.ModeTarification > 0 && _contrat.Tarification_2018.ModeTarification != Tarification_2018.TYPE_TARIFICATION_2018.TARIF_LOC_IMMO)
                    {
                        // The totals are reset so that the methods using += start
                        // from zero on each rebuild.
                        _contrat.TotalAssuranceLoc = 0;
                        _contrat.TotalTvaAssurance = 0;

                        // With a null report list the reset still happens but no lines are built,
                        // so the contract contributes 0 to the master below.
                        if (_lstLigneRapport != null)
                        {
                            if (_contrat.Tarification_2018.TarificationLocationAuto != null)
                            {
                                // Only one of the two methods runs per contract, and each adds its
                                // lines to both _lstLigneRapport and m_LstLigneGrilleForBdd.
                                if (_contrat.Tarification_2018.TarificationLocationAuto.UseAssuranceDefinieInFicheItem == true)
                                    ConstruitLigneAssurance_TarifFicheItem(_contrat, _options, _lstLigneRapport);
                                else
                                    ConstruitLigneAssurance_Pourcentage(_contrat, _options, _lstLigneRapport);

                            }
                        }
                    }
                    // This addition sits outside the eligibility check, so it runs for every
                    // contract in the list. For a contract skipped above, it adds whatever
                    // TotalAssuranceLoc and TotalTvaAssurance hold at this point. The contract's
                    // own complement totals are updated by the callees instead.
                    _MasterContrat.ToTalHTBlocComplement += _contrat.TotalAssuranceLoc;
                    _MasterContrat.TotalTvaComplement += _contrat.TotalTvaAssurance;
                }
            }
        }
        /// <summary>
        /// Builds one insurance line equal to TauxAssurance percent of the contract's
        /// TotalHTBlocLoc, so TotalHTBlocLoc must already be computed. When the rate or the rental
        /// total is 0 or less, nothing is produced and the totals the caller reset stay at 0.
        /// </summary>
        private void ConstruitLigneAssurance_Pourcentage(ContratLocation _contrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            if (_contrat.Tarification_2018.TarificationLocationAuto.TauxAssurance > 0 && _contrat.TotalHTBlocLoc > 0)
            {
                // TotalAssuranceLoc is assigned, not added to. A rental total of 500 at 4 percent
                // gives 20, and at a VAT rate of 20 the TVA added below is 4.
                _contrat.TotalAssuranceLoc = _contrat.TotalHTBlocLoc * _contrat.Tarification_2018.TarificationLocationAuto.TauxAssurance / 100;
                // TVA is added with += onto whatever TotalTvaAssurance already holds. Like
                // TotalAssuranceLoc, the caller resets it.
                _contrat.TotalTvaAssurance += _contrat.TotalAssuranceLoc * _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA / 100;

                LigneGrille ligne = new LigneGrille();

                ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_Assurance;
                ligne.ValeurCol1 = _options.LibelleAssurance + " - location (n°" + _contrat.Location.IdEvenement.ToString() + ")";
                // The quantity column shows the percentage, such as "4.00%". ValeurCol10 stays
                // empty because the line has no separate unit price.
                ligne.ValeurCol9 = string.Format("{0:0.00}", _contrat.Tarification_2018.TarificationLocationAuto.TauxAssurance) + "%";
                ligne.ValeurCol12 = string.Format("{0:0.00}", _contrat.TotalAssuranceLoc);
                ligne.TotalLigne = string.Format("{0:0.00}", _contrat.TotalAssuranceLoc);
                // Libelle appends the rate with default decimal formatting, so a rate of 4.5 reads
                // "4.5%" here but "4.50%" in ValeurCol9. The percentage therefore appears in
                // Libelle but not in ValeurCol1.
                ligne.Libelle = ligne.ValeurCol1 + " - " + _contrat.Tarification_2018.TarificationLocationAuto.TauxAssurance.ToString() + "%";
                ligne.MontantUnitaire = _contrat.TotalAssuranceLoc;
                ligne.Duree = 1;
                // A quantity of 1 with a base equal to the insurance amount makes the report HT
                // total equal TotalAssuranceLoc.
                ligne.QtyForLigneContrat = 1;
                ligne.MontantBaseForLigneContrat = _contrat.TotalAssuranceLoc;
                ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
                ligne.PourcentageReduction = 0;
                ligne.IdItem = 0;
                ligne.IdEvt = _contrat.Location.IdEvenement;
                ligne.IdFactEntete = 0;
                ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

                m_LstLigneGrilleForBdd.Add(ligne);

                LigneRapport lignerap = new LigneRapport
                {
                    TypeLigneRapport = ligne.TypeLigneGrille,
                    libelleLigne = ligne.Libelle,
                    Quantite = ligne.QtyForLigneContrat,
                    PourcentageRemise = ligne.PourcentageReduction,
                    PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                    TauxTVA = ligne.TauxTvaLigne
                };
                lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
                if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                    lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
                lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;

                // The contract's complement totals are updated before the hidden-price branch
                // zeroes the report line, so they hold the real amount either way.
                _contrat.ToTalHTBloComplement += lignerap.TotalLigneHT;
                _contrat.TotalTvaComplement += lignerap.TotalLigneTva;

                if (_options.AfficherTarif == false)
                {
                    lignerap.TypeLigneRapport = ligne.TypeLigneGrille;
                    // The hidden version rebuilds the label with the two-decimal rate and sets the
                    // quantity to 0. The per-item path instead keeps its label and a quantity of
                    // 1.
                    lignerap.libelleLigne = _options.LibelleAssurance + " - location (n°" + _contrat.Location.IdEvenement.ToString() + ") - " + string.Format("{0:0.00}", _contrat.Tarification_2018.TarificationLocationAuto.TauxAssurance) + "%";
                    lignerap.Quantite = 0;
                    lignerap.PourcentageRemise = 0;
                    lignerap.PrixUnitaireHT = 0;
                    lignerap.TauxTVA = 0;
                    lignerap.TotalLigneHT = 0;
                    lignerap.TotalLigneTva = 0;
                };

                _lstLigneRapport.Add(lignerap);
            }
        }
        /// <summary>
        /// Builds one insurance line per rented item from the item sheet's first-day and
        /// following-day rates. It prefers the TTC pair when the first-day TTC rate is positive,
        /// then multiplies by a day count and the rented quantity. Items whose resulting first-day
        /// rate is 0 or less get no line. Amounts are added to TotalAssuranceLoc and
        /// TotalTvaAssurance, which ConstruitLignesAssuranceLoc resets beforehand.
        /// </summary>
        private void ConstruitLigneAssurance_TarifFicheItem(ContratLocation _contrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            Decimal Tarif;
            Decimal Tarif_sup;
            Decimal Tarif_ttc;
            Decimal Tarif_ttc_sup;

            Decimal NbrJour;

            Tarif = 0;
            Tarif_sup = 0;
            Tarif_ttc = 0;
            Tarif_ttc_sup = 0;

            Boolean TarifTTCFound = false;
            Decimal TotalItem;
            Int32 TotalQty;

            // ListItemLouer must not be null.
            foreach (Item _Item in _contrat.ListItemLouer)
            {
                TarifTTCFound = false;
                Tarif = this.GetTarifAssurance_1erJour_InFicheItem(_Item, _contrat);
                Tarif_sup = this.GetTarifAssurance_JourSuivant_InFicheItem(_Item, _contrat);
                Tarif_ttc = this.GetTarifAssurance_TTC_1erJour_InFicheItem(_Item, _contrat);
                Tarif_ttc_sup = this.GetTarifAssurance_TTC_JourSuivant_InFicheItem(_Item, _contrat); ;

                // The TTC pair replaces both HT rates together. A positive first-day TTC rate with
                // a following-day TTC rate of 0 therefore bills every day at the first-day rate.
                if (Tarif_ttc > 0)
                {
                    Tarif = Tarif_ttc;
                    Tarif_sup = Tarif_ttc_sup;
                    TarifTTCFound = true;
                }

                // The quantity defaults to 1 when the item has no entry in DicoQtyItemLouer.
                TotalQty = 1;
                if (_contrat.DicoQtyItemLouer.ContainsKey(_Item.IdItem))
                {
                    TotalQty = _contrat.DicoQtyItemLouer[_Item.IdItem];
                }

                if (Tarif > 0)
                {
                    // Forcing a single day bills only the first-day rate and ignores Tarif_sup.
                    if (_options.ForcerQtyJourLoc1)
                    {
                        NbrJour = 1;
                        TotalItem = Tarif;
                    }
                    else
                    {
                        // With ArrondirQtyUnitaire set, a fractional day count is rounded up, so
                        // 2.3 days becomes 3.
                        if (_contrat.AppContext.ArrondirQtyUnitaire)
                            NbrJour = Math.Ceiling(CalculQtyJours(_contrat, _options, _Item));
                        else
                            NbrJour = CalculQtyJours(_contrat, _options, _Item);

                        if (Tarif_sup > 0)
                        {
                            // The first day costs Tarif and each further day Tarif_sup: rates of
                            // 10 then 6 over 3 days give 10 + 2 × 6 = 22.
                            TotalItem = Tarif + (NbrJour - 1) * Tarif_sup;
                        }
                        else
                        {
                            // Without a following-day rate every day costs Tarif, so 10 over 2.5
                            // days gives 25.
                            TotalItem = Tarif * NbrJour;
                        }
                    }

                    Decimal MontantHT_assurance;
                    MontantHT_assurance = 0;
                    if (TarifTTCFound)
                    {
                        // TTC amounts are brought back to HT by dividing by 1 plus the rate: 12
                        // TTC per item for 2 items at 20 percent gives 24 / 1.2 = 20 HT.
                        Decimal MontantTTC_assurance = TotalItem * TotalQty;
                        Decimal montantHT = MontantTTC_assurance / (1 + (_contrat.Tarification_2018.TarificationLocationAuto.TauxTVA / 100));

                        MontantHT_assurance = montantHT;
                    }
                    else
                    {
                        MontantHT_assurance = TotalItem * TotalQty;
                    }
                    _contrat.TotalAssuranceLoc += MontantHT_assurance;
                    // TVA is recomputed from the HT amount, so the 20 HT above adds 4, which
                    // matches the 24 TTC.
                    _contrat.TotalTvaAssurance += MontantHT_assurance * (_contrat.Tarification_2018.TarificationLocationAuto.TauxTVA / 100);

                    LigneGrille ligne = new LigneGrille();

                    ligne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_Assurance;
                    ligne.ValeurCol1 = _options.LibelleAssurance + " - location (n°" + _contrat.Location.IdEvenement.ToString() + ")";
                    // The inner Format yields the string "1", and a string argument ignores the
                    // outer "0.00" pattern, so the column shows "1".
                    ligne.ValeurCol9 = string.Format("{0:0.00}", string.Format("{0:0}", 1));
                    ligne.ValeurCol12 = string.Format("{0:0.00}", MontantHT_assurance);
                    ligne.TotalLigne = string.Format("{0:0.00}", MontantHT_assurance);
                    ligne.Libelle = ligne.ValeurCol1;
                    ligne.MontantUnitaire = MontantHT_assurance;
                    ligne.Duree = 1;
                    ligne.QtyForLigneContrat = 1;
                    ligne.MontantBaseForLigneContrat = MontantHT_assurance;
                    ligne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
                    ligne.PourcentageReduction = 0;
                    // Unlike the other complement lines, this one records the item id, one grid
                    // line per insured item.
                    ligne.IdItem = _Item.IdItem;
                    ligne.IdEvt = _contrat.Location.IdEvenement;
                    ligne.IdFactEntete = 0;

                    ligne.IdMasterEvt = _contrat.Location.IdMasterLocation;

                    m_LstLigneGrilleForBdd.Add(ligne);

                    LigneRapport lignerap = new LigneRapport()
                    {
                        TypeLigneRapport = ligne.TypeLigneGrille,
                        libelleLigne = ligne.Libelle,
                        Quantite = ligne.QtyForLigneContrat,
                        PourcentageRemise = ligne.PourcentageReduction,
                        PrixUnitaireHT = ligne.MontantBaseForLigneContrat,
                        TauxTVA = ligne.TauxTvaLigne,
                    };

                    lignerap.TotalLigneHT = ligne.MontantBaseForLigneContrat * lignerap.Quantite;
                    if (lignerap.PourcentageRemise > 0 & lignerap.PourcentageRemise < 100)
                        lignerap.TotalLigneHT = lignerap.TotalLigneHT * (1 - lignerap.PourcentageRemise / 100);
                    lignerap.TotalLigneTva = lignerap.TotalLigneHT * lignerap.TauxTVA / 100;

                    // The contract's complement totals receive the real HT and TVA before any
                    // zeroing below.
                    _contrat.ToTalHTBloComplement += lignerap.TotalLigneHT;
                    _contrat.TotalTvaComplement += lignerap.TotalLigneTva;

                    // With prices hidden, the label and a quantity of 1 remain while every amount
                    // and rate is zeroed.
                    if (_options.AfficherTarif == false)
                    {
                        lignerap.PourcentageRemise = 0;
                        lignerap.PrixUnitaireHT = 0;
                        lignerap.TauxTVA = 0;
                        lignerap.TotalLigneHT = 0;
                        lignerap.TotalLigneTva = 0;
                    }
                    _lstLigneRapport.Add(lignerap);
                }
            }
        }

        /// <summary>
        /// Sums the Montant of each contract's Arrhes into _MasterContrat.Arrhes, counting only
        /// non-immo contracts with positive amounts. The master value is reset to 0 only when the
        /// contract list is non-empty; a null or empty list leaves it as it was. No grid or report
        /// line is built.
        /// </summary>
        private void ConstruitLignesArrhes(MasterContratLocation _MasterContrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                _MasterContrat.Arrhes = 0;
                foreach (ContratLocation _contrat in _MasterContrat.lstContratLoc)
                {
                    if (_contrat.Tarification_2018 != null)
                    {
                        if (_contrat.Tarification_2018.ModeTarification != Tarification_2018.TYPE_TARIFICATION_2018.TARIF_LOC_IMMO)
                        {
                            // A null Arrhes or an amount of 0 or less is ignored, so contracts
                            // holding 100, none and -20 give a master total of 100.
                            if (_contrat.Arrhes != null && _contrat.Arrhes.Montant > 0)
                            {
                                _MasterContrat.Arrhes += _contrat.Arrhes.Montant;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies the same rule as ConstruitLignesArrhes to Acompte: the master value is reset to
        /// 0 when there are contracts, then each positive amount from a non-immo contract is added.
        /// </summary>
        private void ConstruitLignesAcompte(MasterContratLocation _MasterContrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                _MasterContrat.Acompte = 0;
                foreach (ContratLocation _contrat in _MasterContrat.lstContratLoc)
                {
                    if (_contrat.Tarification_2018 != null)
                    {
                        if (_contrat.Tarification_2018.ModeTarification != Tarification_2018.TYPE_TARIFICATION_2018.TARIF_LOC_IMMO)
                        {
                            // A null Acompte or a non-positive amount is ignored. A contract with
                            // a null Tarification_2018 contributes nothing even when it holds an
                            // Acompte.
                            if (_contrat.Acompte != null && _contrat.Acompte.Montant > 0)
                            {
                                _MasterContrat.Acompte += _contrat.Acompte.Montant;
                            }
                        }
                    }
                }
            }
        }
    }
}
