/*
 * Builds the printable lines for a master rental contract's rented-item section and free-pricing
 * section, and for each priced line appends a matching LigneGrille to the shared
 * m_LstLigneGrilleForBdd list. CreateLigneTarificationLibre turns every pricing line of contracts
 * in free mode into a report line. CreateLignesElementsLouer adds one title line and passes each
 * contract that has an event and rented items to CreateLignesItemLouer. That dispatcher picks a
 * builder from the contract's TypeTotal: a flat total split across items, a daily flat total times
 * a day count, a formula on a fixed or item-card base price, LLD rents, or zero-priced detail
 * lines. Each builder shown here computes HT after discount and VAT on that HT, and the loops add
 * these to contract and master totals before blanking displayed prices when AfficherTarif is
 * false, so hidden prices still count in the totals.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Linq;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        #region == CreateLignesTarifLibre ==
        /// <summary>
        /// Returns one report line per pricing line of every contract in free-pricing mode. The
        /// list is empty when the master has no contracts, and the master totals are then left as
        /// they were. The master's ListLigneContratTarifLibre is only cleared here. The
        /// per-contract free totals are added to rather than reset, so they keep any value they
        /// held before the call.
        /// </summary>
        private LigneRapportList CreateLigneTarificationLibre(MasterContratLocation _MasterContrat,
                                                               OptionsPrinting _options)
        {
            // Fresh list on each call; the master keeps no reference to it, unlike the rented-item
            // list that CreateLignesElementsLouer stores on the master.
            LigneRapportList lstLigneRapport = new LigneRapportList();


            // Null or empty contract list skips all work and returns the empty list.
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                _MasterContrat.ListLigneContratTarifLibre.Clear();

                foreach (ContratLocation contrat in _MasterContrat.lstContratLoc)
                {
                    // Only contracts with a pricing object in free mode produce lines. Other
                    // contracts still pass their existing free totals to the master below.
                    if (contrat.Tarification_2018 != null && contrat.Tarification_2018.ModeTarification == (short)Tarification2018ModeEnum.TarificationLibre)
                    {
                        if (contrat.Tarification_2018.TarificationLignes != null &&
                            contrat.Tarification_2018.TarificationLignes.Count > 0)
                        {
                            // A free-mode contract with a null or empty TarificationLignes list
                            // adds no lines and leaves its own free totals unchanged.
                            foreach (Tarification2018Ligne lt in contrat.Tarification_2018.TarificationLignes)
                            {
                                // Besides returning the report line, this call appends a
                                // LigneGrille to m_LstLigneGrilleForBdd, so the stored grid lines
                                // follow the same order as the report lines.
                                LigneRapport ligne = CreateLigneRapportTarificationLibre(contrat, _options, lt);
                                // The builder shown below always returns a new line, so this
                                // branch is always taken.
                                if (ligne != null)
                                {
                                    // Totals are read before the blanking step below, so a report
                                    // printed without prices still carries the real contract
                                    // totals.
                                    contrat.TotalHTTarificationLibre += ligne.TotalLigneHT;
                                    contrat.TotalTvaTarificationLibre += ligne.TotalLigneTva;

                                    // Blanking touches only the displayed report line. The
                                    // LigneGrille already queued for storage keeps its real
                                    // amounts.
                                    if (_options.AfficherTarif == false)
                                    {
                                        ligne.TauxTVA = 0;
                                        ligne.PrixUnitaireHT = 0;
                                        ligne.TotalLigneTva = 0;
                                        ligne.TotalLigneHT = 0;
                                        ligne.PourcentageRemise = 0;
                                    }

                                    lstLigneRapport.Add(ligne);
                                }
                            }
                        }
                    }

                    // Runs for every contract, including those not in free mode, so the master
                    // total is the sum of all contracts' free totals.
                    _MasterContrat.TotalHTTarificationLibre += contrat.TotalHTTarificationLibre;
                    _MasterContrat.TotalTvaTarificationLibre += contrat.TotalTvaTarificationLibre;
                }
            }

            return lstLigneRapport;
        }
        /// <summary>
        /// Création des lignes de la tarification libre
        /// </summary>
        /// <param name="_contrat"></param>
        /// <param name="_options"></param>
        /// <param name="_lt"></param>
        /// <returns></returns>
        private LigneRapport CreateLigneRapportTarificationLibre(ContratLocation _contrat,
                                                                OptionsPrinting _options,
                                                                Tarification2018Ligne _lt)
        {
            // Accounting articles are loaded lazily through m_svcFact2018 on first use. A null or
            // empty cache triggers a reload, so an empty result from the service is fetched again
            // on the next call.
            if (m_ArticlesComptables == null || m_ArticlesComptables.Count <= 0)
            {
                m_ArticlesComptables = m_svcFact2018.GetArticleComptableList(false);
            }

            // The grid line stores the quantity both as Duree and as QtyForLigneContrat, with
            // NombreElement fixed at 1. IdItem and IdFactEntete are 0 because a free line belongs
            // to no item and to no invoice yet.
            LigneGrille lge = new LigneGrille();
            lge.TypeLigneGrille = (short)LigneGrilleTypeEnum.Tarification_Libre2018;
            lge.Libelle = _lt.LibelleLigne;
            lge.MontantUnitaire = _lt.MontantUnitaireHT;
            lge.Duree = _lt.Quantite;
            lge.NombreElement = 1;

            lge.QtyForLigneContrat = _lt.Quantite;
            lge.MontantBaseForLigneContrat = _lt.MontantUnitaireHT;

            lge.TauxTvaLigne = _lt.TauxTva;
            lge.PourcentageReduction = _lt.PourcentageReduction;

            lge.IdItem = 0;
            // The event id comes from the pricing line, while the master event id comes from the
            // contract's Location, which must therefore be non-null or a NullReferenceException is
            // thrown.
            lge.IdEvt = _lt.IdEvenement;
            lge.IdFactEntete = 0;
            lge.IdMasterEvt = _contrat.Location.IdMasterLocation;
            lge.IdArticleComptable = _lt.IdArticleComptable;

            // Queued for storage before the report line is built. Nothing below changes the grid
            // line, so the order has no effect on the stored values.
            m_LstLigneGrilleForBdd.Add(lge);

            // The report line copies label, quantity, discount, unit price and VAT rate from the
            // grid line just built, so the two stay consistent.
            LigneRapport ligne = new LigneRapport();

            ligne.TypeLigneRapport = lge.TypeLigneGrille;
            ligne.libelleLigne = lge.Libelle;
            ligne.Quantite = lge.QtyForLigneContrat;
            ligne.PourcentageRemise = lge.PourcentageReduction;
            ligne.PrixUnitaireHT = lge.MontantBaseForLigneContrat;
            ligne.TauxTVA = lge.TauxTvaLigne;
            // CodeArticle is set only when the pricing line carries an article; otherwise it keeps
            // its default.
            if (_lt.Article != null)
            {
                ligne.CodeArticle = _lt.Article.CodeArticle;
            }

            // The contract's unit amount is spread over its rented items; a contract without
            // rented items keeps the whole amount. Example: 90 HT, 3 items, quantity 2 gives 90
            // / 3 * 2 = 60 HT for this line, and 180 HT without items.
            ligne.TotalLigneHT = lge.MontantBaseForLigneContrat /
                                (_contrat.ListItemLouer != null && _contrat.ListItemLouer.Count > 0 ? _contrat.ListItemLouer.Count : 1) *
                                lge.QtyForLigneContrat;
            // The discount is applied only when strictly between 0 and 100. A rate of 0, 100 or
            // more, or a negative rate leaves the HT total undiscounted.
            if (ligne.PourcentageRemise > 0 && ligne.PourcentageRemise < 100)
            {
                ligne.TotalLigneHT = ligne.TotalLigneHT * (1 - (ligne.PourcentageRemise / 100));
            }
            // VAT is computed on the discounted HT. With the 60 HT from the example above and a
            // rate of 20, the line gets 12 of VAT.
            ligne.TotalLigneTva = ligne.TotalLigneHT * ligne.TauxTVA / 100;

            return ligne;
        }
        #endregion
        #region == CreateLignesElementsLoué ==
        /// <summary>
        /// Création des lignes d'un type de calcul.
        /// </summary>
        private LigneRapportList CreateLignesElementsLouer(MasterContratLocation _MasterContrat,
                                                      OptionsPrinting _options)
        {
            // Builds the rented-item section for all contracts of the master. The returned list is
            // also stored on the master as LstLigneRapportElementLouer.
            LigneRapportList lstLigneRapport = new LigneRapportList();

            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                // Cleared first, then replaced at the end by the new list object. With no
                // contracts, neither happens and the master keeps its previous list.
                _MasterContrat.LstLigneRapportElementLouer.Clear();
                // Ensures a single title line for the whole master, added only when at least one
                // contract qualifies, so a master with no rented items gets no title.
                bool isAjoutTitre = false;

                foreach (ContratLocation contrat in _MasterContrat.lstContratLoc)
                {
                    // Each contract's location totals restart at zero, so the amounts reflect only
                    // this pass and contracts that do not qualify contribute zero to the master.
                    contrat.TotalHTBlocLoc = 0;
                    contrat.TotalTvaLoc = 0;
                    contrat.TotalReducClientLoc = 0;

                    if (contrat != null)
                    {
                        // A contract qualifies only when it has a Location with a positive event
                        // id and at least one rented item.
                        if (contrat.Location != null && contrat.Location.IdEvenement > 0)
                        {
                            if (contrat.ListItemLouer != null && contrat.ListItemLouer.Count > 0)
                            {
                                // A missing pricing object is replaced by empty ones so that
                                // CreateLignesItemLouer can read Tarification_2018 and
                                // TarificationLocationAuto without null checks.
                                if (contrat.Tarification_2018 == null)
                                {
                                    contrat.Tarification_2018 = new Tarification2018();
                                    contrat.Tarification_2018.TarificationLocationAuto = new Tarification();
                                    contrat.Tarification_2018.TarificationLivraisonAuto = new Tarification();
                                    contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique = new TarificationSpecifique();
                                }

                                if (isAjoutTitre == false)
                                {
                                    // CreateLigneTitreLoc prefixes the text with a line break, so
                                    // the title label begins and ends with a new line.
                                    LigneRapport titre = CreateLigneTitreLoc("- - - - Locations / réservations" + Environment.NewLine);
                                    lstLigneRapport.Add(titre);
                                    isAjoutTitre = true;
                                }

                                // Appends this contract's lines directly to the shared list and
                                // adds to the contract's TotalHTBlocLoc and TotalTvaLoc.
                                CreateLignesItemLouer(_MasterContrat, contrat, _options, lstLigneRapport);
                            } // if (contrat.ListItemLouer != null && contrat.ListItemLouer.Count > 0)
                        }
                    }

                    // Adds every contract's location totals, including the zeros of contracts that
                    // did not qualify.
                    _MasterContrat.TotalHTBlocLoc += contrat.TotalHTBlocLoc;
                    _MasterContrat.TotalTvaLoc += contrat.TotalTvaLoc;
                }

                _MasterContrat.LstLigneRapportElementLouer = lstLigneRapport;
            }

            return lstLigneRapport;
        }
        /// <summary>
        /// Création de la ligne titre
        /// </summary>
        /// <param name="_titre"></param>
        /// <returns></returns>
        private LigneRapport CreateLigneTitreLoc(String _titre)
        {
            // The title line has the TitreBlocElementLouer type, zero quantity and zero amounts,
            // so it adds nothing to totals, and its label starts with a line break.
            LigneRapport ligneTitre = new LigneRapport();
            ligneTitre.TypeLigneRapport = (short)LigneGrilleTypeEnum.TitreBlocElementLouer;
            ligneTitre.libelleLigne = Environment.NewLine + _titre;
            ligneTitre.Quantite = 0;
            ligneTitre.PourcentageRemise = 0;
            ligneTitre.PrixUnitaireHT = 0;
            ligneTitre.TauxTVA = 0;
            ligneTitre.TotalLigneHT = 0;
            ligneTitre.TotalLigneTva = 0;

            return ligneTitre;
        }
        /// <summary>
        /// Création des lignes des itemLouer
        /// </summary>
        /// <param name="_lstLigneRapport"></param>
        private void CreateLignesItemLouer(MasterContratLocation _MasterContrat, ContratLocation _contrat, OptionsPrinting _options,
                                            LigneRapportList _lstLigneRapport)
        {
            // A specific total applies only when all of these hold: the contract has a pricing
            // object, the master has no master tariff id, the mode is not free pricing, and the
            // automatic location pricing exists with a positive id and a positive TypeTotal. A
            // TypeTotal matching none of the cases adds no lines and leaves the totals at zero.
            LigneRapport ligneLoc = null;

            // si ce n'est pas une tarification libre
            if (_contrat.Tarification_2018 != null && _MasterContrat.IdTarificationMaitre == 0 &&
                _contrat.Tarification_2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre
                && _contrat.Tarification_2018.TarificationLocationAuto != null && _contrat.Tarification_2018.IdTarificationAuto_Loc > 0
                && _contrat.Tarification_2018.TarificationLocationAuto.TypeTotal > 0)
            {
                // il y a un total spécifique en mode calcul
                switch (_contrat.Tarification_2018.TarificationLocationAuto.TypeTotal)
                {
                    #region case Total fixe
                    // Flat total: one line per item. The builder splits TotalFixeHT across the
                    // items and uses the running line number so that the last item takes the
                    // rounding remainder.
                    case (short)EnumTypeTotalTarification.TotalFixe:
                        {
                            // Counts from 1, so the last item has numLigne equal to
                            // ListItemLouer.Count, which is the value the builder tests to give it
                            // the remainder.
                            int numLigne = 0;
                            // création des lignes
                            foreach (Item it in _contrat.ListItemLouer)
                            {
                                numLigne += 1;
                                ligneLoc = CreateFactLigneLocWithTotalFixe(_contrat, it, _contrat.ListItemLouer.Count, _options, numLigne);
                                // Totals are taken before the blanking below, so hidden prices
                                // still count in the contract total.
                                _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                                _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                                if (_options.AfficherTarif == false)
                                {
                                    ligneLoc.TauxTVA = 0;
                                    ligneLoc.PrixUnitaireHT = 0;
                                    ligneLoc.TotalLigneTva = 0;
                                    ligneLoc.TotalLigneHT = 0;
                                    ligneLoc.PourcentageRemise = 0;
                                }

                                _lstLigneRapport.Add(ligneLoc);
                            }
                        } break;
                    #endregion
                    #region case Total fixe journalier
                    // Daily flat total: the same split as the flat total, applied to
                    // TotalFixeJournalierHT and then multiplied by the day count computed in the
                    // builder.
                    case (short)EnumTypeTotalTarification.TotalFixeJournalier:
                        {
                            int numLigne = 0;
                            // création des lignes
                            foreach (Item it in _contrat.ListItemLouer)
                            {
                                numLigne += 1;
                                // The running line number again selects which item takes the
                                // rounding remainder of the daily amount.
                                ligneLoc = CreateFactLigneLocWithTotalFixeJournalier(_contrat, it, _contrat.ListItemLouer.Count, _options, numLigne);
                                _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                                _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                                if (_options.AfficherTarif == false)
                                {
                                    ligneLoc.TauxTVA = 0;
                                    ligneLoc.PrixUnitaireHT = 0;
                                    ligneLoc.TotalLigneTva = 0;
                                    ligneLoc.TotalLigneHT = 0;
                                    ligneLoc.PourcentageRemise = 0;
                                }

                                _lstLigneRapport.Add(ligneLoc);
                            }
                        } break;
                    #endregion
                    #region case Total formule
                    // The formula builder adds its own lines to the list and updates the contract
                    // totals itself, so nothing is summed here.
                    case (short)EnumTypeTotalTarification.TotalCalculerParFormule:
                        {
                            CreateFactLigneLocWithTotalFormule(_MasterContrat, _contrat, _options, _lstLigneRapport);
                        } break;
                    #endregion
                    #region case Loyer LLD
                    case (short)EnumTypeTotalTarification.Total_LLD:
                        {
                            // LLD contracts bill either the first rent or the following rent,
                            // chosen by the shared printing options.
                            if (_options.LLD_TypeLoyerFacturer == (short)EnumTypeTotalTarification.LLD_1erLoyer)
                            {
                                foreach (Item it in _contrat.ListItemLouer)
                                {
                                    // One line per item, each added to the contract totals before
                                    // any blanking.
                                    ligneLoc = CreateFactLigneLocWithTotal_LLD1erLoyer(_contrat, it, _contrat.ListItemLouer.Count, _options);
                                    _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                                    _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                                    if (_options.AfficherTarif == false)
                                    {
                                        ligneLoc.TauxTVA = 0;
                                        ligneLoc.PrixUnitaireHT = 0;
                                        ligneLoc.TotalLigneTva = 0;
                                        ligneLoc.TotalLigneHT = 0;
                                        ligneLoc.PourcentageRemise = 0;
                                    }

                                    _lstLigneRapport.Add(ligneLoc);
                                }
                            }
                            else
                            {
                                // Any value other than first rent is written back as following
                                // rent on the shared options object, so later contracts and the
                                // caller see LLD_LoyerSuivant.
                                _options.LLD_TypeLoyerFacturer = (short)EnumTypeTotalTarification.LLD_LoyerSuivant;

                                foreach (Item it in _contrat.ListItemLouer)
                                {
                                    // One line per item at the following rent, with totals taken
                                    // before blanking.
                                    ligneLoc = CreateFactLigneLocWithTotal_LLDLoyerSuivant(_contrat, it, _contrat.ListItemLouer.Count, _options);
                                    _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                                    _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                                    if (_options.AfficherTarif == false)
                                    {
                                        ligneLoc.TauxTVA = 0;
                                        ligneLoc.PrixUnitaireHT = 0;
                                        ligneLoc.TotalLigneTva = 0;
                                        ligneLoc.TotalLigneHT = 0;
                                        ligneLoc.PourcentageRemise = 0;
                                    }

                                    _lstLigneRapport.Add(ligneLoc);
                                }
                            }
                        } break;
                        #endregion
                }
            } // fin tarification spécifique 
            #region création d'une ligne générale au niveau de la location
            else
            {
                // Without a specific total, zero-priced detail lines are produced only when the
                // master has no location, or its location has no global 2018 tariff and the
                // contract is not in free mode. Free-mode contracts get no item lines here; their
                // amounts come from CreateLigneTarificationLibre. Tarification_2018 is non-null
                // because CreateLignesElementsLouer creates one when it is missing.
                if (_MasterContrat.LocationMaster == null || (_MasterContrat.LocationMaster != null &&
                    _MasterContrat.LocationMaster.IdTarification2018Globale == 0 &&
                    _contrat.Tarification_2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre))
                {


                    // pas de total spécifique
                    // il faut générer une ligne pour le détail de chaque item

                    foreach (Item it in _contrat.ListItemLouer)
                    {
                        // The per-item quantity defaults to 1 when DicoQtyItemLouer has no entry
                        // for the item id.
                        int nbItem = 1;
                        if (_contrat.DicoQtyItemLouer.ContainsKey(it.IdItem))
                        {
                            nbItem = _contrat.DicoQtyItemLouer[it.IdItem];
                        }

                        ligneLoc = new LigneRapport();
                        // The label has the form "2x <libellé> (n°<event> - <start> au <end>) ",
                        // with dates in the current culture's short date format.
                        ligneLoc.libelleLigne = nbItem.ToString() + "x " + it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                                        " - " + _contrat.Location.DateDebut.ToShortDateString() +
                                        " au " + _contrat.Location.DateFin.ToShortDateString() +
                                        ") ";

                        // Every amount is zero: these lines list the items only, and the price is
                        // carried elsewhere.
                        ligneLoc.Quantite = nbItem;
                        ligneLoc.PourcentageRemise = 0;
                        ligneLoc.PrixUnitaireHT = 0;
                        ligneLoc.TauxTVA = 0;
                        ligneLoc.TotalLigneHT = 0;
                        ligneLoc.TotalLigneTva = 0;


                        _lstLigneRapport.Add(ligneLoc);
                    }
                }

                // Forces the contract's HT total to zero for this branch, so only specific-total
                // lines ever add HT to the location block.
                _contrat.TotalHTBlocLoc = 0;
            }
            #endregion
        }


        #region = Location Forfait =
        /// <summary>
        /// Création d'une ligne pour le rapport.
        /// 
        /// exemple : 12x X (n°6 - 22/05/2012 au 26/05/2012) - Forfait
        ///     Qty : 1
        ///     PU : 28,00
        ///     TOTAL TTC : 28€
        /// </summary>
        /// <param name="_listItem"></param>
        /// <param name="_it"></param>
        /// <returns></returns>
        private LigneRapport CreateFactLigneLocWithTotalFixe(ContratLocation _contrat, Item _it, int _nbItem,
                                                        OptionsPrinting _options, int _numLigne)
        {
            #region déclaration de variables
            // The split divisor is the contract's item count, not the per-category quantities, so
            // each item line gets one share whatever its quantity. The count is at least 1 because
            // the callers loop over a non-empty list.
            int nbItem = _contrat.ListItemLouer.Count;

            decimal totalForfaitHTAvant = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeHT;

            int nbItemParCategorie = 1;

            // Duree stays 1 for a flat total, so the amount is not multiplied by any period.
            decimal qteUnMultipliationSiNecessaire = 1;

            decimal calculDecoupage = 0;
            #endregion

            #region calcul découpage du montant forfaitaire
            // Le découpage s'effectue de la manière suivante
            // Prix H.T = ( Montant Forfait H.T. / Nb Item ) pour le Nb Item -1
            //          = Montant Forfait H.T. - ( Prix H.T. * ( Nb Item -1 ) )
            if (_numLigne == nbItem)
            {
                // Last item takes the remainder, so the parts add up exactly to the flat total.
                // Example: 100 HT over 3 items gives 33.33 for items 1 and 2; here
                // truncate(33.333… * 100) / 100 * 2 = 66.66, and 100 - 66.66 = 33.34.
                decimal col_After = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeHT / nbItem;
                decimal col_Before = (Math.Truncate(col_After * 100)) / 100 * (nbItem - 1);
                decimal montantForfaitHt = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeHT - col_Before;
                calculDecoupage = montantForfaitHt;
            }
            else
            {
                // Items other than the last get the share truncated toward zero to cents, not
                // rounded. For example, 20 over 3 items gives 6.666…, stored as 6.66 rather than
                // 6.67, and the last item then takes 20 − 13.32 = 6.68.
                decimal col_After = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeHT / nbItem;
                decimal col_Before = (Math.Truncate(col_After * 100)) / 100;
                calculDecoupage = col_Before;
            }
            #endregion

            #region récupération quantité item
            // The per-category quantity is used only in the labels here and has no effect on the
            // flat share.
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                nbItemParCategorie = _contrat.DicoQtyItemLouer[_it.IdItem];
            }
            #endregion

            #region ajout du libellé avec la quantité d'item par catégorie
            // The grid line carries the share both as base amount and as unit amount, with
            // NombreElement and quantity fixed at 1.
            LigneGrille lge = new LigneGrille();
            lge.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer;
            lge.Libelle = "Location " + nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                           " - " + _contrat.Location.DateDebut.ToShortDateString() +
                           " au " + _contrat.Location.DateFin.ToShortDateString() +
                           ") - Forfait";
            lge.NombreElement = 1;

            lge.Duree = qteUnMultipliationSiNecessaire;

            // Changement pour les tarifications spécifiques, la qté est mis à 1. (En standard la Qté = somme des items à facturer)
            lge.QtyForLigneContrat = 1;

            lge.MontantBaseForLigneContrat = calculDecoupage;
            lge.MontantUnitaire = calculDecoupage;
            // TotalLigne is the undiscounted share converted to text with the current culture's
            // number format.
            lge.TotalLigne = Convert.ToString(calculDecoupage);
            lge.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            lge.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;

            lge.IdItem = _it.IdItem;
            lge.IdEvt = _contrat.Location.IdEvenement;
            lge.IdFactEntete = 0;
            lge.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // The grid line is queued before the report line is built; both carry the same share.
            m_LstLigneGrilleForBdd.Add(lge);
            #endregion

            #region ajout ligne rapport
            LigneRapport ligne = new LigneRapport();

            ligne.TypeLigneRapport = lge.TypeLigneGrille;
            ligne.libelleLigne = nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                                  " - " + _contrat.Location.DateDebut.ToShortDateString() +
                                  " au " + _contrat.Location.DateFin.ToShortDateString() +
                                  ") - Forfait";
            ligne.Quantite = lge.QtyForLigneContrat;
            ligne.PourcentageRemise = lge.PourcentageReduction;
            ligne.PrixUnitaireHT = lge.MontantBaseForLigneContrat;
            ligne.TauxTVA = lge.TauxTvaLigne;
            // Quantity is 1, so the HT total equals the share before the discount is applied. A
            // share of 33.34 stays 33.34 HT when there is no discount.
            ligne.TotalLigneHT = (lge.MontantBaseForLigneContrat * ligne.Quantite);
            if (ligne.PourcentageRemise > 0 && ligne.PourcentageRemise < 100)
            {
                ligne.TotalLigneHT = ligne.TotalLigneHT * (1 - (ligne.PourcentageRemise / 100));
            }
            // VAT is computed on the discounted HT total.
            ligne.TotalLigneTva = ligne.TotalLigneHT * ligne.TauxTVA / 100;
            #endregion

            return ligne;
        }
        #endregion
        #region = Location Forfait journalier =
        /// <summary>
        /// Création d'une ligne pour le rapport.
        /// 
        /// </summary>
        /// <param name="_listItem"></param>
        /// <param name="_it"></param>
        /// <returns></returns>
        private LigneRapport CreateFactLigneLocWithTotalFixeJournalier(ContratLocation _contrat, Item _it, int _nbItem,
                                                                        OptionsPrinting _options, int _numLigne)
        {
            #region déclaration variables
            // The daily amount is split across the item count exactly like the flat total, with
            // the last line number taking the remainder.
            int nbItem = _contrat.ListItemLouer.Count;

            // forfait journalier pour le nombre de jours total du contrat.
            decimal totalForfaitHTAvant = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeJournalierHT;

            int nbItemParCategorie = 1;

            // The initial zero is always replaced below by 1 or by the day count.
            decimal qteUnMultipliationSiNecessaire = 0;

            decimal calculDecoupage = 0;
            #endregion

            #region calcul découpage montant forfaitaire
            // Le découpage s'effectue de la manière suivante
            // Prix H.T = ( Montant Forfait H.T. / Nb Item ) pour le Nb Item -1
            //          = Montant Forfait H.T. - ( Prix H.T. * ( Nb Item -1 ) )
            if (_numLigne == nbItem)
            {

                decimal col_After = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeJournalierHT / nbItem;
                decimal col_Before = (Math.Truncate(col_After * 100)) / 100 * (nbItem - 1);
                decimal montantForfaitHt = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeJournalierHT - col_Before;
                calculDecoupage = montantForfaitHt;
            }
            else
            {
                // Non-last items get the daily share truncated to cents. For example, 10 per day
                // over 3 items gives 3.33 each, and the last item gets 10 − 6.66 = 3.34.
                decimal col_After = _contrat.Tarification_2018.TarificationLocationAuto.TotalFixeJournalierHT / nbItem;
                decimal col_Before = (Math.Truncate(col_After * 100)) / 100;
                calculDecoupage = col_Before;
            }
            #endregion

            #region récupération quantité item louer
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                nbItemParCategorie = _contrat.DicoQtyItemLouer[_it.IdItem];
            }
            #endregion

            #region détermination du multiplicateur à appliquer pour le forfait journalier
            // A forced quantity option bills exactly one day. Otherwise the day count comes from
            // CalculQtyJours, rounded up when the context's ArrondirQtyUnitaire is set, so 2.25
            // days becomes 3.
            if (_options.ForcerQtyJourLoc1 == true)
            {
                qteUnMultipliationSiNecessaire = 1;
            }
            else
            {
                if (_contrat.AppContext.ArrondirQtyUnitaire == true)
                {
                    qteUnMultipliationSiNecessaire = Math.Ceiling(CalculQtyJours(_contrat, _options, _it));
                }
                else
                {
                    qteUnMultipliationSiNecessaire = CalculQtyJours(_contrat, _options, _it);
                }
            }
            #endregion

            #region ajout du libellé avec la quantité d'item par catégorie
            // Unlike the flat total, the quantity here is the day count, stored as both Duree and
            // QtyForLigneContrat.
            LigneGrille lge = new LigneGrille();
            lge.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer; 
            lge.Libelle = "Location " + nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                           " - " + _contrat.Location.DateDebut.ToShortDateString() +
                           " au " + _contrat.Location.DateFin.ToShortDateString() +
                           ")" + "  - Forfait journalier";
            lge.NombreElement = 1;
            lge.Duree = qteUnMultipliationSiNecessaire;
            lge.QtyForLigneContrat = qteUnMultipliationSiNecessaire;
            lge.MontantBaseForLigneContrat = calculDecoupage;
            lge.MontantUnitaire = calculDecoupage;
            // TotalLigne holds the share times the days before discount, as text in the current
            // culture.
            lge.TotalLigne = Convert.ToString(calculDecoupage * qteUnMultipliationSiNecessaire);
            lge.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            lge.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;

            lge.IdItem = _it.IdItem;
            lge.IdEvt = _contrat.Location.IdEvenement;
            lge.IdFactEntete = 0;
            lge.IdMasterEvt = _contrat.Location.IdMasterLocation;

            m_LstLigneGrilleForBdd.Add(lge);
            #endregion

            #region ajout ligne rapport
            LigneRapport ligne = new LigneRapport();

            ligne.TypeLigneRapport = lge.TypeLigneGrille;
            ligne.libelleLigne = nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                                                   " - " + _contrat.Location.DateDebut.ToShortDateString() +
                                                   " au " + _contrat.Location.DateFin.ToShortDateString() +
                                                   ")" + "  - Forfait journalier";
            ligne.Quantite = lge.QtyForLigneContrat;
            ligne.PourcentageRemise = lge.PourcentageReduction;
            ligne.PrixUnitaireHT = lge.MontantBaseForLigneContrat; // correspond au montant
            ligne.TauxTVA = lge.TauxTvaLigne;
            // The HT total is the share times the days, then discounted. For example, a share of
            // 3.34 over 3 days gives 10.02 HT when there is no discount.
            ligne.TotalLigneHT = (calculDecoupage * qteUnMultipliationSiNecessaire);
            if (ligne.PourcentageRemise > 0 && ligne.PourcentageRemise < 100)
            {
                ligne.TotalLigneHT = ligne.TotalLigneHT * (1 - (ligne.PourcentageRemise / 100));
            }
            // VAT is computed on the discounted HT.
            ligne.TotalLigneTva = ligne.TotalLigneHT * ligne.TauxTVA / 100;
            #endregion

            return ligne;
        }
        #endregion
        #region = Location Formule =
        /// <summary>
        /// Création d'une ligne pour le rapport.
        /// 
        /// exemple : 12x X (n°6 - 22/05/2012 au 26/05/2012)
        ///     Qty : 4
        ///     PU : 1,75
        ///     TOTAL : 28€
        /// </summary>
        private void CreateFactLigneLocWithTotalFormule(MasterContratLocation _MasterContrat, ContratLocation _contrat,
                                                        OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            // Dispatches on the base price type. A TypeTarifBase matching neither case adds no
            // lines, and the contract totals stay at zero.
            LigneRapport ligneLoc = null;

            switch (_contrat.Tarification_2018.TarificationLocationAuto.TypeTarifBase)
            {
                #region tarif de base fixe
                // Fixed base: every item uses the same TarifBaseHT from the location pricing.
                case (short)EnumTypeTarifBase.TarifUniqueFixeParItem:
                    {
                        foreach (Item it in _contrat.ListItemLouer)
                        {
                            // One line per item, with contract totals accumulated before any
                            // blanking.
                            ligneLoc = CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat, it, _contrat.ListItemLouer.Count,
                                                                                                _options);
                            _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                            _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                            if (_options.AfficherTarif == false)
                            {
                                ligneLoc.TauxTVA = 0;
                                ligneLoc.PrixUnitaireHT = 0;
                                ligneLoc.TotalLigneTva = 0;
                                ligneLoc.TotalLigneHT = 0;
                                ligneLoc.PourcentageRemise = 0;
                            }

                            _lstLigneRapport.Add(ligneLoc);
                        }
                    } break;
                #endregion 
                #region tarif de base fiche item
                // Item-card base: each item's own base price is looked up, and it may be converted
                // from TTC.
                case (short)EnumTypeTarifBase.TarifRenseignerDansFicheItem:
                    {
                        foreach (Item it in _contrat.ListItemLouer)
                        {
                            // One line per item, with contract totals accumulated before prices
                            // are hidden.
                            ligneLoc = CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat, it, _contrat.ListItemLouer.Count,
                                                                                                    _options);
                            _contrat.TotalHTBlocLoc += ligneLoc.TotalLigneHT;
                            _contrat.TotalTvaLoc += ligneLoc.TotalLigneTva;

                            if (_options.AfficherTarif == false)
                            {
                                ligneLoc.TauxTVA = 0;
                                ligneLoc.PrixUnitaireHT = 0;
                                ligneLoc.TotalLigneTva = 0;
                                ligneLoc.TotalLigneHT = 0;
                                ligneLoc.PourcentageRemise = 0;
                            }

                            _lstLigneRapport.Add(ligneLoc);
                        }
                    } break;
                    #endregion
            }
        }
        #endregion
        #region = Tarif de base fixe =
        /// <summary>
        /// Ajoute une ligne de location à la liste.
        /// </summary>
        private LigneRapport CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(ContratLocation _contrat, Item _it, int _nbItem,
                                                                                OptionsPrinting _options)
        {
            #region déclaration des variables
            // The unit price is the pricing's TarifBaseHT. The displayed unit price is that price
            // times the item's per-category quantity, and the line quantity is the frequency
            // quantity. For example, a base of 2 with 3 items over 4 units gives 6 per unit and 24
            // HT.
            decimal tarifDeBaseHT = _contrat.Tarification_2018.TarificationLocationAuto.TarifBaseHT;
            int nbItemParCategorie = 1;
            decimal qteUnMultipliationSiNecessaire;
            #endregion

            #region récupération de la quantité d'item par catégorie
            // The per-category quantity defaults to 1 when the item id is missing from
            // DicoQtyItemLouer.
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                nbItemParCategorie = _contrat.DicoQtyItemLouer[_it.IdItem];
            }
            #endregion

            #region calcul multiplication à appliquer en fonction des options passées en paramètre
            // A forced quantity option bills a single unit; otherwise
            // GetQtyTarifBaseSelonFrequence supplies the quantity for the base price frequency.
            if (_options.ForcerQtyJourLoc1 == true)
            {
                qteUnMultipliationSiNecessaire = 1;
            }
            else
            {
                qteUnMultipliationSiNecessaire = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it);
            }
            #endregion

            #region ajout du libellé avec la quantité d'item par catégorie
            LigneGrille lge = new LigneGrille();
            lge.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer;
            lge.Libelle = "Location " + nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                           " - " + _contrat.Location.DateDebut.ToShortDateString() +
                           " au " + _contrat.Location.DateFin.ToShortDateString() +
                           ")";
            // NombreElement keeps the item count, while MontantUnitaire keeps the single-item base
            // price, so the stored line can rebuild MontantBaseForLigneContrat as their product.
            lge.NombreElement = nbItemParCategorie;
            lge.Duree = qteUnMultipliationSiNecessaire;
            lge.MontantUnitaire = tarifDeBaseHT;
            lge.QtyForLigneContrat = qteUnMultipliationSiNecessaire;
            lge.MontantBaseForLigneContrat = (tarifDeBaseHT * nbItemParCategorie);
            lge.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            lge.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;

            lge.IdItem = _it.IdItem;
            lge.IdEvt = _contrat.Location.IdEvenement;
            lge.IdFactEntete = 0;
            lge.IdMasterEvt = _contrat.Location.IdMasterLocation;
            #endregion

            #region ajout ligne rapport
            LigneRapport ligne = new LigneRapport();

            ligne.TypeLigneRapport = lge.TypeLigneGrille;
            ligne.libelleLigne = nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                                 " - " + _contrat.Location.DateDebut.ToShortDateString() +
                                 " au " + _contrat.Location.DateFin.ToShortDateString() +
                                 ")";
            ligne.Quantite = lge.QtyForLigneContrat;
            ligne.PourcentageRemise = lge.PourcentageReduction;
            ligne.PrixUnitaireHT = lge.MontantBaseForLigneContrat;
            ligne.TauxTVA = lge.TauxTvaLigne;
            // HT is the per-unit price for all items times the frequency quantity, then discounted
            // when the rate is strictly between 0 and 100.
            ligne.TotalLigneHT = (lge.MontantBaseForLigneContrat * ligne.Quantite);
            if (ligne.PourcentageRemise > 0 && ligne.PourcentageRemise < 100)
            {
                ligne.TotalLigneHT = ligne.TotalLigneHT * (1 - (ligne.PourcentageRemise / 100));
            }
            ligne.TotalLigneTva = ligne.TotalLigneHT * ligne.TauxTVA / 100;

            // The grid line is queued after the report line is built. Neither object changes
            // afterwards, so the stored values match the report.
            m_LstLigneGrilleForBdd.Add(lge);

            #endregion

            return ligne;
        }
        #endregion
        #region = Tarif de base fiche item =
        /// <summary>
        /// Ajoute une ligne de location à la liste.
        /// </summary>
        private LigneRapport CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(ContratLocation _contrat, Item _it, int _nbItem,
                                                                                    OptionsPrinting _options)
        {
            #region déclaration des variables
            bool isTarifBaseTTC = false;
            int nbItemParCategorie = 1;
            // The card price is named as TTC, but it is used as HT unless the base frequency is
            // the TTC day frequency.
            decimal tarifDeBaseTTC = GetTarifBaseInFicheItem(_it, _contrat);
            decimal qteUnMultipliationSiNecessaire;
            #endregion

            #region récupération de la quantité d'item
            // The per-category quantity defaults to 1 when the item id has no entry in
            // DicoQtyItemLouer.
            if (_contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem))
            {
                nbItemParCategorie = _contrat.DicoQtyItemLouer[_it.IdItem];
            }
            #endregion

            #region calcul multiplication à appliquer en fonction des options passées en paramètre
            // A forced quantity option bills one unit; otherwise the quantity follows the base
            // price frequency.
            if (_options.ForcerQtyJourLoc1 == true)
            {
                qteUnMultipliationSiNecessaire = 1;
            }
            else
            {
                qteUnMultipliationSiNecessaire = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it);
            }

            // Only the day frequency at TTC rate treats the item's card price as VAT-inclusive;
            // every other frequency uses that price directly as HT.
            if (_contrat.Tarification_2018.TarificationLocationAuto.FrequenceTarifBase == (short)FrequenceTarificationEnum.Jour_TTC)
            {
                isTarifBaseTTC = true;
            }
            #endregion

            #region calcul du tarif de base hors taxe
            decimal tarifDeBaseHT;
            if (isTarifBaseTTC == true)
            {
                // The TTC price is scaled up by item count and quantity, reduced to HT with the
                // VAT rate, then divided back to a single-item unit HT. For example, 12 TTC with 2
                // items, 3 days and a rate of 20 gives 72 / 1.2 = 60, then 60 / 2 / 3 = 10 HT. A
                // zero quantity makes the last division throw DivideByZeroException.
                decimal tarifBaseAvecQte = tarifDeBaseTTC * nbItemParCategorie * qteUnMultipliationSiNecessaire;
                decimal tarifBaseHTAvecQte = tarifBaseAvecQte / (1 + _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA / 100);
                tarifDeBaseHT = (tarifBaseHTAvecQte / nbItemParCategorie) / qteUnMultipliationSiNecessaire;
            }
            else
            {
                // For non-TTC frequencies the card price is taken directly as HT.
                tarifDeBaseHT = tarifDeBaseTTC;
            }
            #endregion

            #region ajout du libellé avec la quantité d'item par catégorie
            LigneGrille lge = new LigneGrille();
            lge.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLoc_ElementLouer;
            lge.Libelle = "Location " + nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                           " - " + _contrat.Location.DateDebut.ToShortDateString() +
                           " au " + _contrat.Location.DateFin.ToShortDateString() +
                           ")";
            lge.NombreElement = nbItemParCategorie;
            lge.Duree = qteUnMultipliationSiNecessaire;
            lge.MontantUnitaire = tarifDeBaseHT;
            lge.QtyForLigneContrat = qteUnMultipliationSiNecessaire;
            // Base amount per unit is the HT price times the item count, so the frequency quantity
            // alone multiplies it into the line total.
            lge.MontantBaseForLigneContrat = (tarifDeBaseHT * nbItemParCategorie);
            lge.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            lge.PourcentageReduction = _contrat.Tarification_2018.TarificationLocationAuto.PourcentageReduction;

            lge.IdItem = _it.IdItem;
            lge.IdEvt = _contrat.Location.IdEvenement;
            lge.IdFactEntete = 0;
            lge.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // The grid line is queued before the report line here, which is the reverse of the
            // fixed-base builder but has the same effect since neither object changes afterwards.
            m_LstLigneGrilleForBdd.Add(lge);
            #endregion

            #region ajout ligne rapport
            LigneRapport ligne = new LigneRapport();

            ligne.TypeLigneRapport = lge.TypeLigneGrille;
            ligne.libelleLigne = nbItemParCategorie.ToString() + "x " + _it.Libelle + " (n°" + _contrat.Location.IdEvenement.ToString() +
                                 " - " + _contrat.Location.DateDebut.ToShortDateString() +
                                 " au " + _contrat.Location.DateFin.ToShortDateString() +
                                 ")";
            ligne.Quantite = lge.QtyForLigneContrat;
            ligne.PourcentageRemise = lge.PourcentageReduction;
            ligne.PrixUnitaireHT = lge.MontantBaseForLigneContrat;
            ligne.TauxTVA = lge.TauxTvaLigne;
            // HT total is the base for all items times the frequency quantity. Continuing the
            // example, 10 × 2 × 3 = 60 HT, and the rate of 20 gives back 12 of VAT, matching the
            // original 72 TTC when there is no discount.
            ligne.TotalLigneHT = (lge.MontantBaseForLigneContrat * ligne.Quantite);
            if (ligne.PourcentageRemise > 0 && ligne.PourcentageRemise < 100)
            {
                ligne.TotalLigneHT = ligne.TotalLigneHT * (1 - (ligne.PourcentageRemise / 100));
            }
            ligne.TotalLigneTva = ligne.TotalLigneHT * ligne.TauxTVA / 100;

            #endregion

            return ligne;
        }
        #endregion
    }
    #endregion
}
