/*
 * Flattens and orders the detail lines used to print a rental contract, and stores the contract
 * lines later used for invoicing. Each Regroupe method folds one category's lines into a single
 * summary line. ReconstruitLignes concatenates the category lists in a fixed order under one
 * shared "Complément" title line. CalculNombreJourLocation turns CalculQtyJours' quantity into
 * billed days, rounding up when the context asks for it. SaveLigneContratForFacture replaces a
 * master contract's stored lines with ones mapped from the m_LstLigneGrilleForBdd field, so that
 * field must be filled before the call.
 */
using galrarix.soltetia.CoreStd;
using System;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Classe helper pour construire le contrat de location
    /// </summary>
    public partial class ContratLocation2018Helper
    {

        #region Regroupement ligne 
         /// <summary>
        /// Regroupement ligne adulte supplémentaire
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneAdulteSupplementaire(LigneRapportList _lstLg)
        {
            // A new list is built on every call, so the caller gets an empty list, never null,
            // when there is nothing to group.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            // Running total of the grouped lines; it starts at zero, so an input holding a single
            // line yields that line's price unchanged.
            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            // A null or empty input skips the whole block, so no summary line with a zero amount
            // is produced in that case.
            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Only PrixUnitaireHT is added; the input lines' Quantite and TotalLigneHT are
                    // never read. Example: lines at 40.00 and 25.00 give a running total of 65.00.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Adulte(s) supplémentaire(s)";
                // The summary line always carries a quantity of 1, so the whole summed amount sits
                // in the unit price.
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                // With Quantite fixed at 1 the line total equals the summed price: 1 × 65.00 =
                // 65.00 for the example above.
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                // The returned list therefore holds exactly one line whenever the input had at
                // least one.
                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

         /// <summary>
        /// Regroupement ligne Enfant supplémentaire
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneEnfantSupplementaire(LigneRapportList _lstLg)
        {
            // Same folding as RegroupeLigneAdulteSupplementaire, applied to the extra-child lines;
            // only the label of the summary line differs.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            // Null or empty input returns the empty list created above.
            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Example: three child lines at 12.50 each add up to 37.50, whatever quantity
                    // each line carries.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Enfant(s) supplémentaire(s)";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                // For that example TotalLigneHT = 1 × 37.50 = 37.50.
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

        /// <summary>
        /// Regroupement ligne Taxe de séjour
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneTaxeSejour(LigneRapportList _lstLg)
        {
            // Collapses the tourist-tax lines into one line labelled Taxe de séjour, using the
            // same sum-of-unit-prices rule as the other Regroupe methods.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Example: two tax lines at 1.65 give 3.30; a line with a negative unit price
                    // lowers the total in the same way.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Taxe de séjour";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                // The one summary line is the only element of the returned list.
                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

        /// <summary>
        /// Regroupement ligne Animaux
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneAnimaux(LigneRapportList _lstLg)
        {
            // Groups the animal lines into a single line labelled Animaux; as in the other
            // Regroupe methods the result is an empty list for null or empty input.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Decimal addition keeps cents exact, so 7.10 + 7.20 gives 14.30 without
                    // binary rounding drift.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Animaux";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                // Quantite is 1, so TotalLigneHT repeats the summed price.
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

         /// <summary>
        /// Regroupement ligne Véhicule
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneVehicule(LigneRapportList _lstLg)
        {
            // Groups the vehicle rental lines into one line labelled Location Véhicule.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Example: two vehicle lines priced 30.00 and 45.00 give a single summary line
                    // at 75.00.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Location Véhicule";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

        /// <summary>
        /// Regroupement ligne Loisir
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneLoisir(LigneRapportList _lstLg)
        {
            // Groups the paid leisure lines into one line labelled Frais loisirs payants.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Zero-priced lines still count as input, so a list made only of them yields a
                    // summary line at 0.00 rather than an empty result.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Frais loisirs payants";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }

         /// <summary>
        /// Regroupement ligne Téléphone
        /// </summary>
        /// <param name="_lstLg">Liste des ligne de contrat</param>
        /// <returns>Liste des regroupement ligne</returns>
        protected LigneRapportList RegroupeLigneTel(LigneRapportList _lstLg)
        {
            // Groups the telephone lines into one line labelled Téléphone, following the same rule
            // as the other Regroupe methods.
            LigneRapportList l_retList = new LigneRapportList();
            LigneRapport l_LigneSortie = new LigneRapport();

            Decimal l_MontantLigne;
            l_MontantLigne = 0;

            if (_lstLg != null && _lstLg.Count > 0)
            {
                foreach (LigneRapport _lg in _lstLg)
                {
                    // Example: a single telephone line at 9.90 gives a summary line at 9.90 with
                    // quantity 1.
                    l_MontantLigne = l_MontantLigne + _lg.PrixUnitaireHT;
                }

                l_LigneSortie.libelleLigne = "Téléphone";
                l_LigneSortie.Quantite = 1;
                l_LigneSortie.PrixUnitaireHT = l_MontantLigne;
                l_LigneSortie.TotalLigneHT = l_LigneSortie.Quantite * l_LigneSortie.PrixUnitaireHT;

                l_retList.Add(l_LigneSortie);
            }

            return l_retList;
        }
        #endregion

        /// <summary>
        /// Reconstruit les lignes pour l'édition du document
        /// </summary>
        /// <param name="lstLigneSaisieManuelle">Liste des lignes de saisie manuelle</param>
        /// <param name="lstLigneAssurance">Liste des lignes Assurance</param>
        /// <param name="lstLigneTva">Liste des lignes Tva</param>
        /// <returns>Liste de ligne de contrat associé</returns>
        protected LigneRapportList ReconstruitLignes(LigneRapportList lstLigneSaisieManuelle, LigneRapportList lstLigneAssurance, 
            LigneRapportList lstLigneTva, LigneRapportList lstLigneRedcutionLivr, LigneRapportList lstLigneRedcutionLoc,
            LigneRapportList lstLigneAcompte, LigneRapportList lstLigneAhrres,LigneRapportList lstLigneFraisCarburant, 
            LigneRapportList lstLigneFraisMiseEnRoute, LigneRapportList lstLigneFraisNettoyage, LigneRapportList lstLigneFraisReparation,
            LigneRapportList lstLigneFraisDivers, LigneRapportList lstLigneHonoraireAgence, LigneRapportList lstLigneNettoyageFinSejour,
            LigneRapportList lstLigneFournitureDrap,LigneRapportList lstLigneFournitureLinge, LigneRapportList lstLigneFournitureVaisselle, 
            LigneRapportList lstLigneFournitureOrdi,LigneRapportList lstLigneFemmeMenage, LigneRapportList lstLigneInternet,LigneRapportList lstLigneWifi, 
            LigneRapportList lstLigneElec,LigneRapportList lstLigneChauffage, LigneRapportList lstLigneEau, LigneRapportList lstLigneGaz, 
            LigneRapportList lstLigneTaxeSejour, LigneRapportList lstLigneAdulteSupp, LigneRapportList lstLigneEnfantSupp,
            LigneRapportList lstLigneAnimaux, LigneRapportList lstLigneVehicule, LigneRapportList lstLigneLoisir, LigneRapportList lstLigneTel
            )

        {
            // Shared by all the blocks below: once any block has added the title line, Sent stays
            // true and no later block adds it again, so the title appears at most once, just
            // before the first line that follows it.
            bool Sent = false;
            // One title line object is built up front but is only added when some block finds
            // lines, so with every list null or empty the method returns an empty list without a
            // title.
            LigneRapport lgInterResult = CreateLigneTitreComplement("- - - - Complément");
            // The order in which the blocks below run, not the order of the parameters, decides
            // the printed order of the lines.
            LigneRapportList lgRetour = new LigneRapportList();
           
            #region Construit la liste des lignes complément

            // Each block follows the same pattern: skip a null or empty list, otherwise add the
            // title if it has not been sent yet, then append that list's lines in their own order.
            // Example: if only the fuel and cleaning lists have lines, the result is title, fuel
            // lines, cleaning lines.
            if (lstLigneFraisMiseEnRoute != null && lstLigneFraisMiseEnRoute.Count > 0)
            {
                foreach (LigneRapport RapportLig in lstLigneFraisMiseEnRoute)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);

                       }
            }

            // Fuel costs come right after start-up costs; if start-up costs were empty, this block
            // is the one that adds the title.
            if (lstLigneFraisCarburant != null && lstLigneFraisCarburant.Count > 0)
                   {
                       foreach (LigneRapport RapportLig in lstLigneFraisCarburant)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);
                       }
                   }

            // Cleaning costs follow fuel costs.
            if (lstLigneFraisNettoyage != null && lstLigneFraisNettoyage.Count > 0)
                   {
                       foreach (LigneRapport RapportLig in lstLigneFraisNettoyage)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);
                       }
                   }

            // Repair costs follow cleaning costs.
            if (lstLigneFraisReparation != null && lstLigneFraisReparation.Count > 0)
                   {
                       foreach (LigneRapport RapportLig in lstLigneFraisReparation)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);
                       }
                   }

            // Miscellaneous costs follow repair costs.
            if (lstLigneFraisDivers != null && lstLigneFraisDivers.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFraisDivers)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Agency fees close the run of cost blocks.
            if (lstLigneHonoraireAgence != null && lstLigneHonoraireAgence.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneHonoraireAgence)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Tourist tax, then extra adults, then extra children follow the agency fees.
            if (lstLigneTaxeSejour != null && lstLigneTaxeSejour.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneTaxeSejour)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneAdulteSupp != null && lstLigneAdulteSupp.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneAdulteSupp)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneEnfantSupp != null && lstLigneEnfantSupp.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneEnfantSupp)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // End-of-stay cleaning opens the run of service blocks.
            if (lstLigneNettoyageFinSejour != null && lstLigneNettoyageFinSejour.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneNettoyageFinSejour)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Supply blocks follow in this order: sheets, linen, dishes, then the cleaning staff
            // block, and only after it the computer supplies.
            if (lstLigneFournitureDrap != null && lstLigneFournitureDrap.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFournitureDrap)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneFournitureLinge != null && lstLigneFournitureLinge.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFournitureLinge)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneFournitureVaisselle != null && lstLigneFournitureVaisselle.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFournitureVaisselle)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneFemmeMenage != null && lstLigneFemmeMenage.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFemmeMenage)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneFournitureOrdi != null && lstLigneFournitureOrdi.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneFournitureOrdi)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Internet, Wi-Fi, electricity, heating, water and gas follow one another in this
            // order.
            if (lstLigneInternet != null && lstLigneInternet.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneInternet)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneWifi != null && lstLigneWifi.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneWifi)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneElec != null && lstLigneElec.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneElec)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneChauffage != null && lstLigneChauffage.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneChauffage)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneEau != null && lstLigneEau.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneEau)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneGaz != null && lstLigneGaz.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneGaz)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneAnimaux != null && lstLigneAnimaux.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneAnimaux)
                      {
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Vehicle, leisure and telephone lines follow in this order.
            if (lstLigneVehicule != null && lstLigneVehicule.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneVehicule)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneLoisir != null && lstLigneLoisir.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneLoisir)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneTel != null && lstLigneTel.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneTel)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneRedcutionLoc != null && lstLigneRedcutionLoc.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneRedcutionLoc)
                      {
                           lgRetour.Add(RapportLig);
                      }
                  }

            // Delivery reductions come next, then manual entries.
            if (lstLigneRedcutionLivr != null && lstLigneRedcutionLivr.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneRedcutionLivr)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            if (lstLigneSaisieManuelle != null && lstLigneSaisieManuelle.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneSaisieManuelle)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }

            // Insurance lines follow the manual entries.
            if (lstLigneAssurance != null && lstLigneAssurance.Count > 0)
                   {
                       foreach (LigneRapport RapportLig in lstLigneAssurance)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);
                       }
                   }

            // Deposit lines come after insurance.
            if (lstLigneAcompte != null && lstLigneAcompte.Count > 0)
                   {
                       foreach (LigneRapport RapportLig in lstLigneAcompte)
                       {
                           if (!Sent)
                           {
                               lgRetour.Add(lgInterResult);
                               Sent = true;
                           }
                           lgRetour.Add(RapportLig);
                       }
                   }

            // This block is appended last, so its lines end the returned list.
            if (lstLigneAhrres != null && lstLigneAhrres.Count > 0)
                  {
                      foreach (LigneRapport RapportLig in lstLigneAhrres)
                      {
                          if (!Sent)
                          {
                              lgRetour.Add(lgInterResult);
                              Sent = true;
                          }
                          lgRetour.Add(RapportLig);
                      }
                  }
            #endregion

            // The result holds every line of every block above plus at most one title line, so its
            // count is the sum of those lists' counts, or one more.
            return lgRetour;
        }

        /// <summary>
        /// Calcul le nombre de jours de loc
        /// </summary>
        /// <param name="_contrat">Contrat de location</param>
        /// <param name="_options">Options</param>
        /// <param name="_it">Item</param>
        /// <returns></returns>
        protected Decimal CalculNombreJourLocation(ContratLocation _contrat, OptionsPrinting _options, Item _it)
        {
            // Billed day quantity for the item; its raw value comes from CalculQtyJours, which
            // this method only rounds or passes through.
            Decimal RetMontant;

            // The switch is read from _contrat.AppContext, so _contrat and its AppContext must not
            // be null or a NullReferenceException is thrown.
            if (_contrat.AppContext.ArrondirQtyUnitaire == true)
            {
                // Math.Ceiling rounds up to the next whole number: 2.25 days becomes 3, 3.00 stays
                // 3, and a negative value such as -1.5 goes to -1.
                RetMontant = Math.Ceiling(CalculQtyJours(_contrat, _options, _it));
            }
            else
            {

                // Without the setting the fractional quantity is kept as is, e.g. 2.25.
                RetMontant = CalculQtyJours(_contrat, _options, _it);
            }
            return RetMontant;
        }

        /// <summary>
        /// Sauvegarde des lignes pour la facture
        /// </summary>
        /// <param name="_mc">Master contrat de location</param>
        protected void SaveLigneContratForFacture(MasterContratLocation _mc)
        {
            // A null master contract, or one whose number is zero or negative, is ignored: nothing
            // is deleted or inserted.
            if ( _mc != null && _mc.NumMasterContrat > 0)
            {
                //il faut d'abord supprimer si il y avait des ligne deja enregistré
                m_svcFact2018.DeleteLigneContratByIdMasterEvt(_mc.NumMasterContrat);

                // Lines are collected first and inserted afterwards; since the delete above has
                // already run, a null or empty m_LstLigneGrilleForBdd leaves the master contract
                // with no stored lines.
                LigneContratList l_LstLignes = new LigneContratList();
                if (m_LstLigneGrilleForBdd != null && m_LstLigneGrilleForBdd.Count > 0)
                {
                    // Each grid line gets its own LigneContrat, created anew at the top of the
                    // loop, so no values carry over from one line to the next.
                    LigneContrat _l = null;
                    foreach (LigneGrille l_ligneGrille in m_LstLigneGrilleForBdd)
                    {
                        _l = new LigneContrat();

                        // The line type, label and the invoice header, event, item and master
                        // event identifiers are copied unchanged from the grid line.
                        _l.TypeLigne = l_ligneGrille.TypeLigneGrille;
                        _l.LibelleLigne = l_ligneGrille.Libelle;
                        _l.IdFactEntete = l_ligneGrille.IdFactEntete;
                        _l.IdEvt = l_ligneGrille.IdEvt;
                        _l.IdItem = l_ligneGrille.IdItem;
                        _l.IdMasterEvt = l_ligneGrille.IdMasterEvt;
                        // Quantity and unit amount are taken from QtyForLigneContrat and
                        // MontantBaseForLigneContrat.
                        _l.Quantite = l_ligneGrille.QtyForLigneContrat;
                        _l.MontantUnitaire = l_ligneGrille.MontantBaseForLigneContrat;
                        _l.PourcentageReduction = l_ligneGrille.PourcentageReduction;
                        // The grid total goes through Convert.ToDecimal so it can be stored as a
                        // decimal on the contract line.
                        _l.TotalLigne = Convert.ToDecimal(l_ligneGrille.TotalLigne);
                        _l.TauxTva = l_ligneGrille.TauxTvaLigne;
                        // The manual-line and accounting-article identifiers are copied as they
                        // are.
                        _l.IdLigneManuelle = l_ligneGrille.IdLigneManuelle;
                        _l.IdArticleComptable = l_ligneGrille.IdArticleComptable;

                        l_LstLignes.Add(_l);
                    }

                }
            
                // This test only matters when no grid lines were mapped; otherwise the list has
                // one entry per grid line.
                if(l_LstLignes.Count>0)
                {
                    foreach (LigneContrat _LC in l_LstLignes)
                    {
                        // Each line is written by its own InsertLigneContrat call on the same
                        // service that did the delete, in grid order.
                        m_svcFact2018.InsertLigneContrat(_LC);
                    }
                }
            }
        }
        
    }
}
