/*
 * Groups report lines into the blocks of a rental contract printout. RegroupeLignesBlocComplement
 * reads the numeric TypeLigneRapport of each line, sorts the bed, property-feature and consumption
 * lines into one list per code, and hands all of those lists to ReconstruitLignes. The other
 * helpers each take a list that is already one category. The manual-entry, deposit and Ahrres
 * helpers return the lines unchanged, and every other helper collapses its lines into a single
 * line with quantity 1 and a summed unit price. Every helper returns an empty list when its input
 * is null or empty, never null.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        #region Regroupe les lignes de rapport dans les blocs complements
        /// <summary>
        /// Sorts a flat list of report lines into one list per type code and rebuilds the output
        /// from those lists with ReconstruitLignes. Within each list, lines keep the order they had
        /// in the input. A line whose code has no case below goes into no list, so it never reaches
        /// ReconstruitLignes and is dropped from the result.
        /// </summary>
        private LigneRapportList RegroupeLignesBlocComplement(LigneRapportList _lstLigneRapport)
        {
            // Starts as an empty list, so a null or empty input returns an empty list rather than
            // null, and ReconstruitLignes is not called at all in that case.
            LigneRapportList _result = new LigneRapportList();
            if (_lstLigneRapport != null && _lstLigneRapport.Count > 0)
            {
                // Each code gets its own list, even when two codes look related, because
                // ReconstruitLignes receives the lists as separate parameters. To add a new code,
                // add a list here, a case in the switch and an argument in the call below.
                LigneRapportList _lstLignesLit = new LigneRapportList();
                LigneRapportList _lstLignesLitSingle = new LigneRapportList();
                LigneRapportList _lstLignesLitDouble = new LigneRapportList();
                LigneRapportList _lstLignesLitJumeau = new LigneRapportList();
                LigneRapportList _lstLignesLitQueen = new LigneRapportList();
                LigneRapportList _lstLignesLitKing = new LigneRapportList();
                // The convertible-sofa list sits with the bed lists (code 21), even though its
                // name does not start with Lit.
                LigneRapportList _lstLignesCanapeConvertible = new LigneRapportList();
                // From here to the capacity list the lists hold property-feature lines with codes
                // 30 to 34 and 37 to 40. The Nbr lists are separate from the bed lists above,
                // which use codes 23 to 25, 35 and 36.
                LigneRapportList _lstLignesEquipePompage = new LigneRapportList();
                LigneRapportList _lstLignesSurfaceHabitable = new LigneRapportList();
                LigneRapportList _lstLignesNbrChambres = new LigneRapportList();
                LigneRapportList _lstLignesNbrLitSingle = new LigneRapportList();
                LigneRapportList _lstLignesNbrLitDouble = new LigneRapportList();
                LigneRapportList _lstLignesNbrLitJumeau = new LigneRapportList();
                LigneRapportList _lstLignesNbrLitQueen = new LigneRapportList();
                LigneRapportList _lstLignesNbrLitKing = new LigneRapportList();
                LigneRapportList _lstLignesCapacRecevoir = new LigneRapportList();
                // The Specific lists hold the consumption block, one list for each code from 41 to
                // 56, with no gaps.
                LigneRapportList _lstLignesSpecificCompteur = new LigneRapportList();
                LigneRapportList _lstLignesSpecificMo = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCumul = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoNumberPos = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoTimePos = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoMobilis = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoTrans = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoVode = new LigneRapportList();
                LigneRapportList _lstLignesSpecificPrixUnit = new LigneRapportList();
                LigneRapportList _lstLignesSpecificPrixVente = new LigneRapportList();
                LigneRapportList _lstLignesSpecificDiviseur = new LigneRapportList();
                LigneRapportList _lstLignesSpecificConsoKwh = new LigneRapportList();
                LigneRapportList _lstLignesSpecificFormule = new LigneRapportList();
                LigneRapportList _lstLignesSpecificCoInt = new LigneRapportList();
                LigneRapportList _lstLignesSpecificUnit = new LigneRapportList();
                LigneRapportList _lstLignesSpecificUnitRepas = new LigneRapportList();

                // Each line is tested once and goes into at most one list, because every case ends
                // in a break.
                foreach (LigneRapport _lignemRapport in _lstLigneRapport)
                {
                    // The switch has no default branch. Codes such as 22, 26 to 29 or anything
                    // below 20 fall through silently instead of raising an error.
                    switch (_lignemRapport.TypeLigneRapport)
                    {
                        //lst Lignes LIT
                        case 24:
                            _lstLignesLitSingle.Add(_lignemRapport);
                            break;
                        case 23:
                            _lstLignesLitDouble.Add(_lignemRapport);
                            break;
                        case 25:
                            _lstLignesLitJumeau.Add(_lignemRapport);
                            break;
                        case 21:
                            _lstLignesCanapeConvertible.Add(_lignemRapport);
                            break;
                        // Code 20 is the generic bed line, kept apart from the sized beds so it
                        // can be passed as its own argument.
                        case 20:
                            _lstLignesLit.Add(_lignemRapport);
                            break;
                        case 36:
                            _lstLignesLitQueen.Add(_lignemRapport);
                            break;
                        case 35:
                            _lstLignesLitKing.Add(_lignemRapport);
                            break;
                        //lst Lignes caract
                        case 32:
                            _lstLignesEquipePompage.Add(_lignemRapport);
                            break;
                        case 30:
                            _lstLignesSurfaceHabitable.Add(_lignemRapport);
                            break;
                        case 31:
                            _lstLignesNbrChambres.Add(_lignemRapport);
                            break;
                        case 33:
                            _lstLignesNbrLitSingle.Add(_lignemRapport);
                            break;
                        case 34:
                            _lstLignesNbrLitDouble.Add(_lignemRapport);
                            break;
                        // Codes 37, 38 and 39 are the counts for twin, queen and king beds. They
                        // follow 33 and 34 with a gap, because 35 and 36 are bed-line codes.
                        case 37:
                            _lstLignesNbrLitJumeau.Add(_lignemRapport);
                            break;
                        case 38:
                            _lstLignesNbrLitQueen.Add(_lignemRapport);
                            break;
                        case 39:
                            _lstLignesNbrLitKing.Add(_lignemRapport);
                            break;
                        case 40:
                            _lstLignesCapacRecevoir.Add(_lignemRapport);
                            break;
                        //lst Lignes specifiques conso
                        case 41:
                            _lstLignesSpecificCompteur.Add(_lignemRapport);
                            break;
                        case 42:
                            _lstLignesSpecificMo.Add(_lignemRapport);
                            break;
                        case 43:
                            _lstLignesSpecificCumul.Add(_lignemRapport);
                            break;
                        case 44:
                            _lstLignesSpecificCoNumberPos.Add(_lignemRapport);
                            break;
                        case 45:
                            _lstLignesSpecificCoTimePos.Add(_lignemRapport);
                            break;
                        case 46:
                            _lstLignesSpecificCoMobilis.Add(_lignemRapport);
                            break;
                        case 47:
                            _lstLignesSpecificCoTrans.Add(_lignemRapport);
                            break;
                        case 48:
                            _lstLignesSpecificCoVode.Add(_lignemRapport);
                            break;
                        case 49:
                            _lstLignesSpecificPrixUnit.Add(_lignemRapport);
                            break;
                        case 50:
                            _lstLignesSpecificPrixVente.Add(_lignemRapport);
                            break;
                        case 51:
                            _lstLignesSpecificDiviseur.Add(_lignemRapport);
                            break;
                        case 52:
                            _lstLignesSpecificConsoKwh.Add(_lignemRapport);
                            break;
                        case 53:
                            _lstLignesSpecificFormule.Add(_lignemRapport);
                            break;
                        case 54:
                            _lstLignesSpecificCoInt.Add(_lignemRapport);
                            break;
                        case 55:
                            _lstLignesSpecificUnit.Add(_lignemRapport);
                            break;
                        case 56:
                            _lstLignesSpecificUnitRepas.Add(_lignemRapport);
                            break;
                    }
                }
                // The arguments are positional, so their order must match the parameter order of
                // ReconstruitLignes. In this call ConsoKwh and Formule come before Diviseur, which
                // is not the order in which the lists were declared. Swapping two arguments of the
                // same type would compile but would feed the wrong lines into a slot.
                _result = ReconstruitLignes(_lstLignesLitSingle, _lstLignesLitDouble, _lstLignesLitJumeau, _lstLignesCanapeConvertible, _lstLignesLit, _lstLignesLitQueen, _lstLignesLitKing, _lstLignesEquipePompage, _lstLignesSurfaceHabitable,
                        _lstLignesNbrChambres, _lstLignesNbrLitSingle, _lstLignesNbrLitDouble, _lstLignesNbrLitJumeau, _lstLignesNbrLitQueen, _lstLignesNbrLitKing, _lstLignesCapacRecevoir, _lstLignesSpecificCompteur, _lstLignesSpecificMo,
                        _lstLignesSpecificCumul, _lstLignesSpecificCoNumberPos, _lstLignesSpecificCoTimePos, _lstLignesSpecificCoMobilis, _lstLignesSpecificCoTrans, _lstLignesSpecificCoVode, _lstLignesSpecificPrixUnit,
                        _lstLignesSpecificPrixVente, _lstLignesSpecificConsoKwh, _lstLignesSpecificFormule, _lstLignesSpecificDiviseur, _lstLignesSpecificCoInt, _lstLignesSpecificUnit, _lstLignesSpecificUnitRepas);
            }

            // Without ReconstruitLignes, this is the empty list from the start for null or empty
            // input.
            return _result;
        }
        #endregion

        #region Regroupe les lignes les unes a la suite des autres pour les lignes specifiques
        /// <summary>
        /// Manual-entry lines are not merged. The method returns a new list with the same entries
        /// in the same order. It is virtual, so a derived helper can replace the grouping for this
        /// block.
        /// </summary>
        protected virtual LigneRapportList RegroupeLigneSaisieManuelle(LigneRapportList _lstLg)
        {
            // A fresh list is returned, so adding to or removing from the result leaves the
            // caller's list unchanged.
            LigneRapportList _lstResult = new LigneRapportList();

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lgRapport in _lstLg)
                {
                    _lstResult.Add(_lgRapport);
                }
            }

            return _lstResult;
        }

        /// <summary>
        /// Collapses all insurance lines into one line whose label comes from the printing options
        /// rather than a fixed text. It is virtual, so a derived helper can change how insurance is
        /// shown.
        /// </summary>
        protected virtual LigneRapportList RegroupeLigneAssurance(LigneRapportList _lstLg, OptionsPrinting _options)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            // The summary line is always built, but it is only added when there is at least one
            // input line. An empty input therefore gives an empty list, not a zero-amount line.
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal=0;

            // _options is read before the empty check, so it must be non-null even when no
            // insurance lines are passed.
            _lgRapport.libelleLigne = _options.LibelleAssurance;
            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Only PrixUnitaireHT is added up, and the Quantite of the input lines is
                    // ignored. For example, lines at 30 and 20 give 50, and a line with quantity 3
                    // at 10 adds 10, not 30.
                    montantTotal += _lg.PrixUnitaireHT;
                }
                // Quantity is set to 1 so that TotalLigneHT equals the summed price. Lines at 30
                // and 20 become one line with quantity 1, unit price 50 and total 50.
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;
                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Deposit lines are copied one for one into a new list in the same order. Unlike the
        /// manual-entry helper, this method is not virtual.
        /// </summary>
        protected LigneRapportList RegroupeLigneAcompte(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lgRapport in _lstLg)
                {
                    _lstResult.Add(_lgRapport);
                }
            }

            return _lstResult;
        }

        /// <summary>
        /// Lines of this block are copied unchanged into a new list in input order, like the
        /// deposit helper. Null or empty input gives an empty list.
        /// </summary>
        protected LigneRapportList RegroupeLigneAhrres(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lgRapport in _lstLg)
                {
                    _lstResult.Add(_lgRapport);
                }
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges all fuel-charge lines into one line labelled "Frais de carburant". Lines at 12.50
        /// and 7.50 give one line with quantity 1, unit price 20.00 and total 20.00.
        /// </summary>
        protected LigneRapportList RegroupeLigneFraisCarburant(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            // The merged line is only produced when there is input. Otherwise the empty list is
            // returned and no zero line appears.
            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Every helper from here on sums PrixUnitaireHT only, so any quantity on the
                    // input lines has no effect on the amount.
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Frais de carburant";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the start-up charge lines into one line labelled "Frais de mise en route",
        /// summing their unit prices with a quantity of 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneFraisMiseEnRoute(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                // The label is a fixed French text. These helpers are not virtual, so the label
                // can only be changed here.
                _lgRapport.libelleLigne = "Frais de mise en route";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the cleaning-charge lines into one "Frais de nettoyage" line. Three lines at 15
        /// become one line at 45 with quantity 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneFraisNettoyage(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Frais de nettoyage";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the repair-charge lines into one "Frais de réparation" line whose unit price and
        /// total are both the sum of the input unit prices.
        /// </summary>
        protected LigneRapportList RegroupeLigneFraisReparation(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Frais de réparation";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the miscellaneous-charge lines into one "Frais divers" line. The individual
        /// labels of the input lines are not carried over.
        /// </summary>
        protected LigneRapportList RegroupeLigneFraisDivers(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Frais divers";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the agency-fee lines into one "Honoraire agence" line. A single input line at 100
        /// comes out as quantity 1, unit price 100 and total 100.
        /// </summary>
        protected LigneRapportList RegroupeLigneHonoraireAgence(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                // Only the label, quantity, unit price and total are set on the new line. Other
                // fields keep whatever a new LigneRapport holds by default, including
                // TypeLigneRapport.
                _lgRapport.libelleLigne = "Honoraire agence";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the end-of-stay cleaning lines into one "Nettoyage fin séjour" line with the
        /// summed unit price.
        /// </summary>
        protected LigneRapportList RegroupeLigneNettoyageFinSejour(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                // Negative unit prices are summed like any other, so a credit line lowers the
                // merged amount. For example, 40 and -10 give 30.
                _lgRapport.libelleLigne = "Nettoyage fin séjour";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the sheet-supply lines into one "Fourniture draps" line at quantity 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneFournitureDrap(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Fourniture draps";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the linen-supply lines into one "Fourniture linge" line, summing the unit prices
        /// of every line passed in.
        /// </summary>
        protected LigneRapportList RegroupeLigneFournitureLinge(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Fourniture linge";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the tableware-supply lines into one "Fourniture vaisselle" line at quantity 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneFournitureVaisselle(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Fourniture vaisselle";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the computer-supply lines into one "Fourniture ordinateur" line at quantity 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneFournitureOrdi(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Fourniture ordinateur";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges these lines into one line labelled "Ménage journalier". The label is the only
        /// thing that differs from the other fixed-label helpers.
        /// </summary>
        protected LigneRapportList RegroupeLigneFemmeMenage(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                // For example, seven daily lines at 20 each give one line at 140, not one line per
                // day, because the per-line amounts are summed and the quantity is reset to 1.
                _lgRapport.libelleLigne = "Ménage journalier";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the internet-access lines into one "Accès Internet" line, kept apart from the
        /// wifi helper below, so each produces its own line.
        /// </summary>
        protected LigneRapportList RegroupeLigneInternet(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Accès Internet";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the wifi lines into one "Accès wifi" line at quantity 1 with the summed unit
        /// price.
        /// </summary>
        protected LigneRapportList RegroupeLigneWifi(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Accès wifi";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the electricity lines into one "Electricité" line. Any meter or kWh detail on the
        /// input lines is not kept, only their summed unit price.
        /// </summary>
        protected LigneRapportList RegroupeLigneElec(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Electricité";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }
        
        /// <summary>
        /// Merges the heating lines into one "Chauffage" line at quantity 1.
        /// </summary>
        protected LigneRapportList RegroupeLigneChauffage(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Chauffage";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the water lines into one "Eau" line. Lines at 8.20 and 11.80 give unit price and
        /// total 20.00.
        /// </summary>
        protected LigneRapportList RegroupeLigneEau(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Eau";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }

        /// <summary>
        /// Merges the gas lines into one "Gaz" line at quantity 1, returning an empty list when no
        /// gas lines are passed.
        /// </summary>
        protected LigneRapportList RegroupeLigneGaz(LigneRapportList _lstLg)
        {
            LigneRapportList _lstResult = new LigneRapportList();
            LigneRapport _lgRapport = new LigneRapport();
            decimal montantTotal = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    montantTotal += _lg.PrixUnitaireHT;
                }
                _lgRapport.libelleLigne = "Gaz";
                _lgRapport.Quantite = 1;
                _lgRapport.PrixUnitaireHT = montantTotal;
                _lgRapport.TotalLigneHT = _lgRapport.Quantite * _lgRapport.PrixUnitaireHT;

                _lstResult.Add(_lgRapport);
            }

            return _lstResult;
        }
        #endregion
    }
}
