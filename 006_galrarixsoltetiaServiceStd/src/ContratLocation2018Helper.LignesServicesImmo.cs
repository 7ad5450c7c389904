/*
 * Builds the optional property-rental surcharge lines of a contract, one item at a time. The
 * per-item dispatcher reads the contract's specific property pricing. For each service that is
 * switched on, or counted, and that has a strictly positive base tariff in the item's
 * TarifsBaseItem, it calls a dedicated creator. Each creator fills a LigneGrille, queues it in the
 * shared m_LstLigneGrilleForBdd list, and returns a matching LigneRapport whose HT and VAT totals
 * it computes; the dispatcher appends non-null results to the caller's report list in the fixed
 * order of its checks. Per-day creators read m_NbJourLocationForTarificationBienImmo, so that
 * field must hold the billed day count before the dispatcher runs.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        #region ajout des lignes (surcharge) par item 
        /// <summary>
        /// Appends to _tmpListLigneRapport the report lines for every specific property service
        /// that applies to _tmpItem, while the creators queue the matching grid lines. A service
        /// applies only when its switch or count is set and its base tariff is above zero, so an
        /// enabled service with a tariff of 0 produces no line at all. With nothing enabled, both
        /// lists are left unchanged. Calling it twice for the same item adds every line twice.
        /// </summary>
        private void CreateLigneTarificationSpecifiqueImmo_ParItem(Item _tmpItem
                                       , TarifsBaseItem _tarifBase
                                       , ContratLocation _contrat
                                       , LigneRapportList _tmpListLigneRapport)
        {
            // The chain is dereferenced without null checks, so the contract must carry a 2018
            // pricing with its automatic and specific property parts before this method is called.
            var _tarifImmo = _contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationImmo;

            // Shared holder for each creator's result; every block assigns it before testing it,
            // so a value from one block never reaches the next.
            LigneRapport _tmp;

            /* Honoraires agence 
            */
            if (_tarifImmo.AppliquerHonoraireAgence && _tarifBase.TarifHonoraireAgence > 0M)
            {
                // The agency fee is billed once: its creator fixes the quantity to 1 instead of
                // using the day count.
                _tmp = CreateLigneHonoraireAgence(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                // A null result is skipped, so the report list only receives built lines; the grid
                // line has already been queued inside the creator by the time this test runs.
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Nettoyage fin séjour
            */
            if (_tarifImmo.AppliquerNettoyageFinSejour && _tarifBase.TarifNettoyageFinSejour > 0M)
            {
                // End-of-stay cleaning is also a one-off charge, with a quantity of 1 whatever the
                // stay length.
                _tmp = CreateLigneNettoyageFinSejour(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                // Checks run in a fixed sequence, and that sequence is also the order of lines in
                // both the report list and the storage list.
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture drap
            */
            if (_tarifImmo.AppliquerFournitureDrap && _tarifBase.TarifFournitureDrap > 0M)
            {
                // Sheets, like daily cleaning, linen, dishes, computer and Internet below, are
                // billed per day: the creator multiplies the tariff by
                // m_NbJourLocationForTarificationBienImmo.
                _tmp = CreateLigneFournitureDrap(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Ménage journalier
            */
            if (_tarifImmo.AppliquerMenageJournalier && _tarifBase.TarifFemmeMenage > 0M)
            {
                // Daily cleaning is gated on TarifFemmeMenage, the same tariff its creator uses
                // for pricing.
                _tmp = CreateLigneMenageJournalier(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture linge
            */
            if (_tarifImmo.AppliquerFournitureLinge && _tarifBase.TarifFournitureLinge > 0M)
            {
                // Linen is billed per day, on TarifFournitureLinge.
                _tmp = CreateLigneFournitureLinge(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture vaisselle
            */
            if (_tarifImmo.AppliquerFournitureVaisselle && _tarifBase.TarifFournitureVaisselle > 0M)
            {
                // Dishes are billed per day, on TarifFournitureVaisselle.
                _tmp = CreateLigneFournitureVaisselle(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture Ordi
            */
            if (_tarifImmo.AppliquerFournitureOrdi && _tarifBase.TarifOrdinateur > 0M)
            {
                // The switch is AppliquerFournitureOrdi, but the gate and the creator both use
                // TarifOrdinateur.
                _tmp = CreateLigneFournitureOrdinateur(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture Internet
            */
            if (_tarifImmo.AppliquerInternet && _tarifBase.TarifInternet > 0M)
            {
                // Internet is billed per day, on TarifInternet.
                _tmp = CreateLigneInternet(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Fourniture WIFI
            */
            if (_tarifImmo.AppliquerWifi && _tarifBase.TarifWifi > 0M)
            {
                _tmp = CreateLigneWifi(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Elec
            */
            if (_tarifImmo.AppliquerElec && _tarifBase.TarifElec > 0M)
            {
                _tmp = CreateLigneElec(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Chauffage
            */
            if (_tarifImmo.AppliquerChauffage && _tarifBase.TarifChauffage > 0M)
            {
                _tmp = CreateLigneChauffage(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Eau
            */
            if (_tarifImmo.AppliquerEau && _tarifBase.TarifEau > 0M)
            {
                _tmp = CreateLigneEau(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Gaz
            */
            if (_tarifImmo.AppliquerGaz && _tarifBase.TarifGaz > 0M)
            {
                _tmp = CreateLigneGaz(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Taxe de séjour
            */
            if (_tarifImmo.NombrePersTaxeSejour > 0
                && _tarifBase.TarifTaxeSejour > 0M)
            {
                // From here on, lines are gated by a head count in the specific pricing that must
                // be above zero, not by a boolean switch; a count of 0 skips the line even when a
                // tariff exists.
                _tmp = CreateLigneTaxeSejour(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Animaux
            */
            if (_tarifImmo.NombreAnimaux > 0
                && _tarifBase.TarifAnimal > 0M)
            {
                // Gated by NombreAnimaux above zero and a positive TarifAnimal.
                _tmp = CreateLigneAnimaux(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Adulte Sup
            */
            if (_tarifImmo.NombreAdultSupp > 0
                && _tarifBase.TarifAdultSupp > 0M)
            {
                // Gated by NombreAdultSupp above zero and a positive TarifAdultSupp.
                _tmp = CreateLigneAdultSupp(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }

            /* Enfant Sup
            */
            if (_tarifImmo.NombreEnfantSupp > 0
                && _tarifBase.TarifEnfantSupp > 0M)
            {
                // Last check, so extra-children lines always come at the end of the item's lines.
                _tmp = CreateLigneEnfantSupp(_tmpItem, _tarifBase, _contrat, _tarifImmo);
                if (_tmp != null)
                    _tmpListLigneRapport.Add(_tmp);
            }
        }
        /// <summary>
        /// Builds the agency fee as two objects: a grid line queued in m_LstLigneGrilleForBdd for
        /// storage, and a report line that is returned. For example, TarifHonoraireAgence 150 with
        /// TauxTVA 20 gives quantity 1, TotalLigneHT 150 and TotalLigneTva 30. It always returns a
        /// new object, never null.
        /// </summary>
        protected LigneRapport CreateLigneHonoraireAgence(Item _tmpItem
                                                        , TarifsBaseItem _tarifBase
                                                        , ContratLocation _contrat
                                                        , TarificationSpecifImmo _t)
        {
            // Fixed at 1 so the fee is counted once whatever the stay length; this value feeds
            // Duree, the quantity and the displayed column.
            decimal _nbJourLocation = 1M;

            #region Définition de la LigneGrille
            LigneGrille _nLigne = new LigneGrille();
            // The label is set on ValeurCol1 and copied into Libelle, and from there into the
            // report line, so changing this string renames all three.
            _nLigne.ValeurCol1 = $"Honoraires agence";
            // Columns 10, 11 and 12 hold quantity, unit price and line total as text with two
            // decimals; the decimal separator follows the current culture.
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifHonoraireAgence.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifHonoraireAgence * _nbJourLocation).ToString("0.00")}";
            // TotalLigne uses default decimal formatting rather than "0.00", so it keeps the scale
            // of the multiplication instead of being forced to two decimals.
            _nLigne.TotalLigne = $"{_tarifBase.TarifHonoraireAgence * _nbJourLocation}";
            // The enum value is stored as a short; the report line copies it as its own type,
            // which is how the two lines correspond.
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_HonoraireAgence;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            // MontantUnitaire and Duree describe the grid line itself, while the ForLigneContrat
            // pair below is what the report totals are computed from.
            _nLigne.MontantUnitaire = _tarifBase.TarifHonoraireAgence;
            _nLigne.Duree = _nbJourLocation;

            // Quantity and base amount drive TotalLigneHT below; changing one here changes the
            // billed total.
            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifHonoraireAgence;

            // The VAT rate comes from the contract-wide automatic pricing, so all specific lines
            // of a contract share one rate.
            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            // With the reduction set to 0 here, the discount branch further down leaves this
            // line's total unchanged.
            _nLigne.PourcentageReduction = 0M;

            // The item comes from the argument, and the event and master location come from the
            // contract's Location; IdFactEntete is 0 when the line is queued.
            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // The grid line is queued before the report line is built. The list is class-level and
            // shared by every creator in this file, so it accumulates across calls.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            // The report line mirrors the grid line: type, label, quantity, discount, unit price
            // and rate are copied from it, not recomputed.
            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // HT total = base amount × quantity, for example 150 × 1 = 150. A discount strictly
            // between 0 and 100 percent then scales it: 10 gives 150 × 0.9 = 135. A discount of 0,
            // or of 100 and above, leaves it unchanged.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            // The rate is a percentage: 150 × 20 / 100 = 30. No rounding is applied, so fractional
            // amounts keep full decimal precision.
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// End-of-stay cleaning, built like the agency fee with a quantity of 1. For example,
        /// TarifNettoyageFinSejour 60 with a 10 percent rate gives TotalLigneHT 60 and
        /// TotalLigneTva 6. It always returns a new object.
        /// </summary>
        protected LigneRapport CreateLigneNettoyageFinSejour(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region définition de la ligneGrille
            // One cleaning per stay, so the class day count is not read here.
            decimal _nbJourLocation = 1M;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Nettoyage fin séjour";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifNettoyageFinSejour.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifNettoyageFinSejour * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifNettoyageFinSejour * _nbJourLocation}";
            // This grid type is what separates the stored cleaning line from the agency fee, whose
            // amounts and quantity are computed the same way.
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_NettoyageFinSejour;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifNettoyageFinSejour;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifNettoyageFinSejour;

            // Same contract-wide rate as every other specific line.
            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // Queued in the same shared list as the other creators, before the report line exists.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // Quantity is 1, so the HT total equals TarifNettoyageFinSejour unless a discount
            // between 0 and 100 applies.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            // VAT is derived from the HT total after any discount, never from the raw tariff.
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Sheets, billed per day. For example, 7 days at 12.50 with a 20 percent rate give the
        /// columns 7.00, 12.50 and 87.50, a TotalLigneHT of 87.50 and a TotalLigneTva of 17.50.
        /// </summary>
        protected LigneRapport CreateLigneFournitureDrap(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region Ajout de la LigneGrille
            // Read from the class field, so it must be set for the current contract before the
            // dispatcher runs; a value of 0 yields a zero-amount line that is still queued and
            // returned.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Mise à dispositon draps";
            // The day count is shown with two decimals, so a fractional count such as 3.5 appears
            // as 3.50 and is billed proportionally.
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifFournitureDrap.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifFournitureDrap * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifFournitureDrap * _nbJourLocation}";
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FournitureDrap;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifFournitureDrap;
            _nLigne.Duree = _nbJourLocation;

            // The day count is the quantity, so the report total is tariff × days.
            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifFournitureDrap;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // Every per-day creator queues its grid line here in the same way.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // 12.50 × 7 = 87.50 before any discount.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            // 87.50 × 20 / 100 = 17.50.
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Daily cleaning, billed per day on TarifFemmeMenage with the FemmeMenage grid type. For
        /// example, 5 days at 30 with a 10 percent rate give a TotalLigneHT of 150 and a
        /// TotalLigneTva of 15.
        /// </summary>
        protected LigneRapport CreateLigneMenageJournalier(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region Ajout de la LigneGrille
            // Same class day count as the other per-day lines, so all of them share one duration.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Ménage journalier";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifFemmeMenage.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifFemmeMenage * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifFemmeMenage * _nbJourLocation}";
            // The same grid type is used by the household-tasks creator further down, so only the
            // label separates the two stored lines.
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FemmeMenage;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifFemmeMenage;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifFemmeMenage;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // The grid line is queued even when the day count is 0, since only the tariff is
            // checked by the dispatcher.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // 30 × 5 = 150.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Linen, billed per day on TarifFournitureLinge. For example, 4 days at 8 with a 20
        /// percent rate give a TotalLigneHT of 32 and a TotalLigneTva of 6.40.
        /// </summary>
        protected LigneRapport CreateLigneFournitureLinge(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region Ajout de la LigneGrille
            // The per-day quantity comes from the shared class field.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Mise à dispositon linge";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifFournitureLinge.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifFournitureLinge * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifFournitureLinge * _nbJourLocation}";
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FournitureLinge;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifFournitureLinge;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifFournitureLinge;

            // Same contract-wide rate as the other lines.
            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // 8 × 4 = 32.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            // 32 × 20 / 100 = 6.40.
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Dishes, billed per day on TarifFournitureVaisselle. For example, 3 days at 5 with a 10
        /// percent rate give a TotalLigneHT of 15 and a TotalLigneTva of 1.50.
        /// </summary>
        protected LigneRapport CreateLigneFournitureVaisselle(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region Ajout de la LigneGrille
            // The quantity is the shared day count, as in the other per-day creators.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Mise à dispositon vaisselle";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifFournitureVaisselle.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifFournitureVaisselle * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifFournitureVaisselle * _nbJourLocation}";
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FournitureVaisselle;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifFournitureVaisselle;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifFournitureVaisselle;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // Each call adds one grid line; repeated calls for the same item add duplicates.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // 5 × 3 = 15.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Computer, billed per day on TarifOrdinateur, with the FournitureOrdi grid type.
        /// </summary>
        protected LigneRapport CreateLigneFournitureOrdinateur(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region ajout de la LigneGrille
            // Shared day count, read at call time.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Mise à dispositon ordinateur";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifOrdinateur.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifOrdinateur * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifOrdinateur * _nbJourLocation}";
            // The type name says Ordi while the tariff name says Ordinateur; both refer to this
            // same line.
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FournitureOrdi;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifOrdinateur;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifOrdinateur;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // Tariff × days, for example 10 × 6 = 60.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Household tasks, billed per day on TarifFemmeMenage with the FemmeMenage grid type, the
        /// same tariff and type as daily cleaning but with the label "Tâches ménagères".
        /// </summary>
        protected LigneRapport CreateLigneFemmeMenage(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region ajout de la LigneGrille
            // Shared day count, as in daily cleaning, so both lines give equal totals for the same
            // inputs.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Tâches ménagères";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifFemmeMenage.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifFemmeMenage * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifFemmeMenage * _nbJourLocation}";
            // Same stored type as daily cleaning; a stored line of this type can only be told
            // apart from daily cleaning by its label.
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_FemmeMenage;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifFemmeMenage;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifFemmeMenage;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // Tariff × days, computed exactly as in daily cleaning.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }

        /// <summary>
        /// Internet, billed per day on TarifInternet. For example, 10 days at 2 with a 20 percent
        /// rate give a TotalLigneHT of 20 and a TotalLigneTva of 4.
        /// </summary>
        protected LigneRapport CreateLigneInternet(Item _tmpItem
                                               , TarifsBaseItem _tarifBase
                                               , ContratLocation _contrat
                                               , TarificationSpecifImmo _t)
        {
            #region ajout de la LigneGrille
            // Per-day quantity taken from the shared class field.
            decimal _nbJourLocation = m_NbJourLocationForTarificationBienImmo;

            LigneGrille _nLigne = new LigneGrille();
            _nLigne.ValeurCol1 = $"Mise à disposition Internet";
            _nLigne.ValeurCol10 = $"{_nbJourLocation.ToString("0.00")}";
            _nLigne.ValeurCol11 = $"{_tarifBase.TarifInternet.ToString("0.00")}";
            _nLigne.ValeurCol12 = $"{(_tarifBase.TarifInternet * _nbJourLocation).ToString("0.00")}";
            _nLigne.TotalLigne = $"{_tarifBase.TarifInternet * _nbJourLocation}";
            _nLigne.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Internet;
            _nLigne.Libelle = _nLigne.ValeurCol1;
            _nLigne.MontantUnitaire = _tarifBase.TarifInternet;
            _nLigne.Duree = _nbJourLocation;

            _nLigne.QtyForLigneContrat = _nbJourLocation;
            _nLigne.MontantBaseForLigneContrat = _tarifBase.TarifInternet;

            _nLigne.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            _nLigne.PourcentageReduction = 0M;

            _nLigne.IdItem = _tmpItem.IdItem;
            _nLigne.IdEvt = _contrat.Location.IdEvenement;
            _nLigne.IdFactEntete = 0;
            _nLigne.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // Queued in the shared storage list like every other line built here.
            m_LstLigneGrilleForBdd.Add(_nLigne);
            #endregion

            LigneRapport _ligneRapport = new LigneRapport();
            _ligneRapport.TypeLigneRapport = _nLigne.TypeLigneGrille;
            _ligneRapport.libelleLigne = _nLigne.Libelle;

            _ligneRapport.Quantite = _nLigne.QtyForLigneContrat;
            _ligneRapport.PourcentageRemise = _nLigne.PourcentageReduction;
            _ligneRapport.PrixUnitaireHT = _nLigne.MontantBaseForLigneContrat;
            _ligneRapport.TauxTVA = _nLigne.TauxTvaLigne;

            // 2 × 10 = 20 before any discount.
            _ligneRapport.TotalLigneHT = _nLigne.MontantBaseForLigneContrat * _ligneRapport.Quantite;
            //appliquer éventuellement la remise de la ligne
            if (_ligneRapport.PourcentageRemise > 0 & _ligneRapport.PourcentageRemise < 100)
                _ligneRapport.TotalLigneHT = _ligneRapport.TotalLigneHT * (1 - _ligneRapport.PourcentageRemise / 100);
            // 20 × 20 / 100 = 4.
            _ligneRapport.TotalLigneTva = _ligneRapport.TotalLigneHT * _ligneRapport.TauxTVA / 100;

            return _ligneRapport;
        }
        #endregion
    }
}
