/*
 * Builds the delivery and travel part of a rental contract printout and, as it goes, the matching
 * invoice grid rows, plus a comma-separated summary of the accessories supplied across all
 * contracts. CreateLignesLivraisonTravel walks the master's travel stages and calls
 * CreateLigneForEtape for each one. That method gathers the stage's items and accessories,
 * resolves and can override the departure and arrival points, and formats dates. It then builds
 * one detailed text for the contract and one shorter text for the invoice, prices the stage, and
 * queues a LigneGrille in m_LstLigneGrilleForBdd. The state used across these methods is the
 * instance fields m_svcTravel, m_Items, m_Accessoires and m_LstLigneGrilleForBdd.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        #region liste accessoires fournis

        /// <summary>
        /// Returns text such as "3x LabelA, 4x LabelB", with quantities summed per accessory id
        /// over every contract of the master. Example: contract A holds {5:2} and contract B holds
        /// {5:1, 7:4}, which gives {5:3, 7:4}. The result is an empty string when the master has no
        /// contracts, when no contract has accessories, or when the service returns no accessory
        /// list.
        /// </summary>
        private string GenereListeAccessoiresFournis(MasterContratLocation _MasterContrat, OptionsPrinting _options)
        {
            string strListAcc = "";
            StringBuilder strbListAccFournis = new StringBuilder();
            // Maps each accessory id to its total quantity across all contracts. Its keys decide
            // which accessories the text can name.
            Dictionary<int, int> dicoAccFournis = new Dictionary<int, int>();

            // When the contract list is null or empty, the method skips everything and falls
            // through to return the empty builder.
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                foreach (ContratLocation cl in _MasterContrat.lstContratLoc)
                {
                    if (cl.DicoQtyAccessoireLouer != null)
                    {
                        foreach (KeyValuePair<int, int> kvp in cl.DicoQtyAccessoireLouer)
                        {
                            // A second occurrence of the same id adds to the running total instead
                            // of throwing, as Add would do on a duplicate key.
                            if (dicoAccFournis.ContainsKey(kvp.Key))
                            {
                                dicoAccFournis[kvp.Key] += kvp.Value;
                            }
                            else
                            {
                                dicoAccFournis.Add(kvp.Key, kvp.Value);
                            }
                        }
                    }
                }

                int nbr = 1;
                // Labels come from the full accessory list fetched through the service here, not
                // from m_Accessoires, which BuildStrAccALivrer uses.
                IServiceAccessoire svcAcc = ServiceFactory.CreateServiceAccessoire();
                AccessoireList lstAcc = svcAcc.GetAccessoireList();

                // With no accessory list, no label can be resolved, so the result stays empty even
                // when quantities were summed.
                if (lstAcc != null && lstAcc.Count > 0)
                {
                    Accessoire accTemp = null;
                    foreach (KeyValuePair<int, int> kvp in dicoAccFournis)
                    {
                        accTemp = lstAcc.GetByIdAccessoire(kvp.Key);
                        // The separator goes before every label after the first one written, so
                        // an unknown accessory adds nothing.
                        if (accTemp != null)
                        {
                            if (nbr > 1)
                            {
                                strbListAccFournis.Append(", ");
                            }
                            // Each entry is the summed quantity, then "x ", then the accessory
                            // label, with no space between the number and the x.
                            strbListAccFournis.Append(kvp.Value.ToString() + "x " + accTemp.Libelle);
                            nbr++;
                        }
                    }
                }
            }

            // The options parameter plays no part in the result. Only the contracts and the
            // accessory list shape it.
            strListAcc = strbListAccFournis.ToString();
            return strListAcc;
        }
        #endregion

        #region livraison And Travel
        /// <summary>
        /// Returns null when the master has no location master or no travel stages. When stages
        /// exist but every one of them yields no line, it returns an empty list, or whatever the
        /// grouping returns. For each line it adds the stage amounts to the master's delivery
        /// totals before it may blank them, so the totals stay right even when prices are hidden on
        /// the printout.
        /// </summary>
        private LigneRapportList CreateLignesLivraisonTravel(MasterContratLocation _MasterContrat, OptionsPrinting _options)
        {
            LigneRapportList lstLigneRapport = new LigneRapportList();
            // Stays null unless the stage list is non-empty. Callers must therefore expect null as
            // well as a list.
            LigneRapportList lstLigneFinalRetour = null;
            if (_MasterContrat.LocationMaster != null && _MasterContrat.LocationMaster.LstTravelEtapes != null && _MasterContrat.LocationMaster.LstTravelEtapes.Count > 0)
            {
                LigneRapport ligneRapport;
                bool titreFait = false;

                foreach (TravelEtape etape in _MasterContrat.LocationMaster.LstTravelEtapes)
                {
                    ligneRapport = CreateLigneForEtape(_MasterContrat, etape, _options);
                    if (ligneRapport != null)
                    {
                        // The title line is added only once and only before the first stage that
                        // gives a line. A master whose stages all fail to give a line gets no
                        // title.
                        if (!titreFait)
                        {
                            LigneRapport ligneTitre = CreateLigneTitreLivraison("- - - - Livraisons / trajets" + Environment.NewLine);
                            lstLigneRapport.Add(ligneTitre);
                            titreFait = true;
                        }

                        // Totals are taken here, before the blanking below. Moving these two lines
                        // after the blanking would add zeros whenever AfficherTarif is false.
                        _MasterContrat.TotalHTBlocLivr += ligneRapport.TotalLigneHT;
                        _MasterContrat.TotalTvaLivr += ligneRapport.TotalLigneTva;

                        // Hiding tariffs zeroes only the printed line. The LigneGrille already
                        // queued by CreateLigneForEtape keeps its real amounts.
                        if (_options.AfficherTarif == false)
                        {
                            ligneRapport.TauxTVA = 0;
                            ligneRapport.PrixUnitaireHT = 0;
                            ligneRapport.TotalLigneTva = 0;
                            ligneRapport.TotalLigneHT = 0;
                            ligneRapport.PourcentageRemise = 0;
                        }
                        lstLigneRapport.Add(ligneRapport);
                    }
                }



                // With grouping on, RegroupeLigneLivraison receives the whole list, including the
                // title line, and its result replaces the list.
                if (_options.RegrouperLigneLivraison)
                {
                    lstLigneFinalRetour = RegroupeLigneLivraison(_MasterContrat, lstLigneRapport);
                }
                else
                {
                    lstLigneFinalRetour = lstLigneRapport;
                }                
            }
            // Either null, from the guard above, or the list built or grouped for this master.
            return lstLigneFinalRetour;
        }

        /// <summary>
        /// Builds a non-priced heading row typed as an element-to-deliver title. Every amount and
        /// the quantity are zero, so it carries only text.
        /// </summary>
        private LigneRapport CreateLigneTitreLivraison(string _titre)
        {
            LigneRapport ligneRapport = new LigneRapport();
            ligneRapport.TypeLigneRapport = (short)LigneGrilleTypeEnum.TitreBlocElementALivrer;
            // A line break is placed before the caller's title, so the heading is set off from the
            // block above it.
            ligneRapport.libelleLigne = Environment.NewLine + _titre ;
            ligneRapport.Quantite = 0;
            ligneRapport.PourcentageRemise = 0;
            ligneRapport.PrixUnitaireHT = 0;
            ligneRapport.TauxTVA = 0;
            ligneRapport.TotalLigneHT = 0;
            ligneRapport.TotalLigneTva = 0;

            return ligneRapport;

        }

        /// <summary>
        /// Returns null when the stage is null or its IdEtape is not positive. Otherwise it returns
        /// one report line for the contract and, as a side effect, appends one LigneGrille to
        /// m_LstLigneGrilleForBdd. The contract text and the invoice text are built from the same
        /// data but formatted differently: the contract text is detailed and one-line per address,
        /// while the invoice text is shorter and one-line per address part.
        /// </summary>
        private LigneRapport CreateLigneForEtape(MasterContratLocation _MasterContrat, TravelEtape _etape, OptionsPrinting _options)
        {
            decimal MontantTotalHTEtape = 0;
            decimal MontantTotalTTCEtape = 0;
            decimal MontantTotalTvaEtape = 0;
            decimal QtyTotalJournee = 0;

            string strItemALivrerForContrat = string.Empty;
            string strItemALivrerForFacture = string.Empty;

            string StrAccALivrerForContrat = string.Empty;
            string strAccALivrerForFacture = string.Empty;

            string strInfosGeopointDepartForContrat = string.Empty;
            string strInfosGeopointArriveeForContrat = string.Empty;
            string strInfosGeopointDepartForFacture = string.Empty;
            string strInfosGeopointArriveeForFacture = string.Empty;

            string strListChauffeurs = string.Empty;
            string strListVehicules = string.Empty;


            string strRemarqueForContrat = string.Empty;
            string strRemarqueForFacture = string.Empty;

            Dictionary<int, int> dicoItemForEvent = new Dictionary<int, int>();
            Dictionary<int, int> dicoAccessoireForEvent = new Dictionary<int, int>();

            // Total number of item units on the stage, summed by BuildStrItemALivrerAndCountItem.
            // Only the per-item pricing modes below use it.
            int QtyItemOriginal = 0;
            Geopoint GpDepart = null;
            Geopoint GpArrivee = null;
            string strDateDepart = string.Empty;
            string strDateArrivee = string.Empty;
            string strLibelleLigneForContrat = string.Empty;
            string strLibelleLigneForFacture = string.Empty;

            LigneRapport ligneRapport = null;

            if (_etape != null && _etape.IdEtape > 0)
            {
                // Items keep the first quantity listed for each id, while accessory quantities are
                // summed per id. See RempliDicoItemsAccessoiresALivrer.
                RempliDicoItemsAccessoiresALivrer(_etape, ref dicoItemForEvent, ref dicoAccessoireForEvent);

                // Fills the identical item text for contract and invoice and sets QtyItemOriginal.
                // That count includes item ids that m_Items cannot resolve.
                BuildStrItemALivrerAndCountItem(_etape, dicoItemForEvent, ref strItemALivrerForContrat, ref strItemALivrerForFacture, ref QtyItemOriginal);

                // Only the contract accessory text is filled by this call. The invoice accessory
                // text stays empty.
                BuildStrAccALivrer(_etape, dicoAccessoireForEvent, ref StrAccALivrerForContrat, ref strAccALivrerForFacture);

                // DEPART
                if (_etape.IdGeopointDepart > 0)
                {
                    // The fetched geopoint is changed in place below when its id is 1 or 2 and the
                    // matching option is set.
                    GpDepart = m_svcTravel.GetGeopointById(_etape.IdGeopointDepart, null);
                    // A departure geopoint with id 1 takes the agency's address, but only when
                    // RechercherAdresseSocietetGeopoint is set and the agency has an address.
                    // Otherwise the geopoint keeps its stored address.
                    if (GpDepart != null && GpDepart.IdGeoPoint == 1)
                    {
                        if (_MasterContrat.AgenceContratLoc != null && _MasterContrat.AgenceContratLoc.Adresse != null && _options.RechercherAdresseSocietetGeopoint)
                        {
                            if (_MasterContrat.AgenceContratLoc.Adresse.Numero != null && _MasterContrat.AgenceContratLoc.Adresse.Numero != "")
                            {
                                GpDepart.AdresseLigne1 = _MasterContrat.AgenceContratLoc.Adresse.Numero + " ";
                                GpDepart.AdresseLigne1 += _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne1;
                            }
                            else
                            {
                                GpDepart.AdresseLigne1 = _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne1;
                            }
                            GpDepart.AdresseLigne2 = _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne2;
                            GpDepart.CodePostal = _MasterContrat.AgenceContratLoc.Adresse.CodePostal;
                            GpDepart.Ville = _MasterContrat.AgenceContratLoc.Adresse.Ville;
                            // Coordinates are copied only when the address has them. Otherwise the
                            // geopoint keeps its own latitude and longitude.
                            if (_MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees != null)
                            {
                                GpDepart.Latitude = _MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees.Latitude;
                                GpDepart.Longitude = _MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees.Longitude;
                            }
                        }
                    }
                    // A departure geopoint with id 2 takes the billed client's address instead,
                    // under RechercherAdresseClientGeopoint. The same rules for the number and the
                    // coordinates apply.
                    if (GpDepart != null && GpDepart.IdGeoPoint == 2)
                    {
                        if (_MasterContrat.ClientFacturer != null && _MasterContrat.ClientFacturer.Adresse != null && _options.RechercherAdresseClientGeopoint)
                        {
                            if (_MasterContrat.ClientFacturer.Adresse.Numero != null && _MasterContrat.ClientFacturer.Adresse.Numero != "")
                            {
                                GpDepart.AdresseLigne1 = _MasterContrat.ClientFacturer.Adresse.Numero + " ";
                                GpDepart.AdresseLigne1 += _MasterContrat.ClientFacturer.Adresse.AdresseLigne1;
                            }
                            else
                            {
                                GpDepart.AdresseLigne1 = _MasterContrat.ClientFacturer.Adresse.AdresseLigne1;
                            }
                            GpDepart.AdresseLigne2 = _MasterContrat.ClientFacturer.Adresse.AdresseLigne2;
                            GpDepart.CodePostal = _MasterContrat.ClientFacturer.Adresse.CodePostal;
                            GpDepart.Ville = _MasterContrat.ClientFacturer.Adresse.Ville;
                            if (_MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees != null)
                            {
                                GpDepart.Latitude = _MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees.Latitude;
                                GpDepart.Longitude = _MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees.Longitude;
                            }
                        }
                    }


                }

                //ARRIVEE
                if (_etape.IdGeopointArrivee > 0)
                {
                    // The arrival point goes through the same two overrides as the departure
                    // point. Id 1 takes the agency address and id 2 takes the billed client
                    // address, each under its own option.
                    GpArrivee = m_svcTravel.GetGeopointById(_etape.IdGeopointArrivee, null);
                    if (GpArrivee != null && GpArrivee.IdGeoPoint == 1)
                    {
                        if (_MasterContrat.AgenceContratLoc != null && _MasterContrat.AgenceContratLoc.Adresse != null && _options.RechercherAdresseSocietetGeopoint)
                        {
                            if (_MasterContrat.AgenceContratLoc.Adresse.Numero != null && _MasterContrat.AgenceContratLoc.Adresse.Numero != "")
                            {
                                GpArrivee.AdresseLigne1 = _MasterContrat.AgenceContratLoc.Adresse.Numero + " ";
                                GpArrivee.AdresseLigne1 += _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne1;
                            }
                            else
                            {
                                GpArrivee.AdresseLigne1 = _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne1;
                            }
                            GpArrivee.AdresseLigne2 = _MasterContrat.AgenceContratLoc.Adresse.AdresseLigne2;
                            GpArrivee.CodePostal = _MasterContrat.AgenceContratLoc.Adresse.CodePostal;
                            GpArrivee.Ville = _MasterContrat.AgenceContratLoc.Adresse.Ville;
                            if (_MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees != null)
                            {
                                GpArrivee.Latitude = _MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees.Latitude;
                                GpArrivee.Longitude = _MasterContrat.AgenceContratLoc.Adresse.GPS_Coordonnees.Longitude;
                            }
                        }
                    }
                    if (GpArrivee != null && GpArrivee.IdGeoPoint == 2)
                    {
                        if (_MasterContrat.ClientFacturer != null && _MasterContrat.ClientFacturer.Adresse != null && _options.RechercherAdresseClientGeopoint)
                        {
                            if (_MasterContrat.ClientFacturer.Adresse.Numero != null && _MasterContrat.ClientFacturer.Adresse.Numero != "")
                            {
                                GpArrivee.AdresseLigne1 = _MasterContrat.ClientFacturer.Adresse.Numero + " ";
                                GpArrivee.AdresseLigne1 += _MasterContrat.ClientFacturer.Adresse.AdresseLigne1;
                            }
                            else
                            {
                                GpArrivee.AdresseLigne1 = _MasterContrat.ClientFacturer.Adresse.AdresseLigne1;
                            }
                            GpArrivee.AdresseLigne2 = _MasterContrat.ClientFacturer.Adresse.AdresseLigne2;
                            GpArrivee.CodePostal = _MasterContrat.ClientFacturer.Adresse.CodePostal;
                            GpArrivee.Ville = _MasterContrat.ClientFacturer.Adresse.Ville;
                            if (_MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees != null)
                            {
                                GpArrivee.Latitude = _MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees.Latitude;
                                GpArrivee.Longitude = _MasterContrat.ClientFacturer.Adresse.GPS_Coordonnees.Longitude;
                            }
                        }
                    }
                }


                // Both pairs of strings start empty, so BuildInfosGeopoint's appends produce just
                // this point's text. A null geopoint, or a stage without a point, leaves them
                // empty.
                BuildInfosGeopoint(GpDepart, ref strInfosGeopointDepartForContrat, ref strInfosGeopointDepartForFacture);
                BuildInfosGeopoint(GpArrivee, ref strInfosGeopointArriveeForContrat, ref strInfosGeopointArriveeForFacture);

                // Both lists are joined with commas. Only the Divers stage type prints them, in
                // BuildLibelleLigneForContrat.
                strListChauffeurs = BuildInfosChauffeursLivraison(_etape);
                strListVehicules = BuildInfosVehiculeLivraison(_etape);


                // DATE DEPART

                if (_etape.DateDepart.HasValue)
                {
                    // A missing date leaves the text empty, so the label prints its caption with
                    // nothing after it.
                    strDateDepart = FormateDateTravel(_etape.DateDepart.Value, _options.AfficherHeureLivraison);
                }
                if (_etape.DateArrivee.HasValue)
                {
                    strDateArrivee = FormateDateTravel(_etape.DateArrivee.Value, _options.AfficherHeureLivraison);
                }

                // Only the contract text ever carries the stage remark. The invoice remark is
                // reset to empty here and is otherwise never set.
                if (_etape.PrintRemarque)
                {
                    strRemarqueForContrat = _etape.Remarque;
                    strRemarqueForFacture = string.Empty;
                }



                // A stage type other than the three handled in the switch gives an empty contract
                // label.
                strLibelleLigneForContrat = BuildLibelleLigneForContrat(_etape, strItemALivrerForContrat, StrAccALivrerForContrat, strDateDepart, strDateArrivee, strInfosGeopointDepartForContrat, strInfosGeopointArriveeForContrat, strListChauffeurs, strListVehicules, strRemarqueForContrat);
                // The invoice text becomes the LigneGrille label, while the contract text becomes
                // the report line label.
                strLibelleLigneForFacture = BuildLibelleLigneForFacture(_etape, strItemALivrerForFacture, strAccALivrerForFacture, strDateDepart, strDateArrivee, strInfosGeopointDepartForFacture, strInfosGeopointArriveeForFacture, strListChauffeurs, strListVehicules, strRemarqueForFacture);

                // Set when the price was given tax-included. The TTC total is then stored for the
                // invoice and contract to keep, rather than being worked out again from HT.
                bool avecTTC = false;
                // The first positive tariff wins, in this order: fixed TTC, fixed HT, first-item
                // TTC, first-item HT. When none is positive, the quantity and every amount stay 0.
                // Example: TarifFixe_TTC 120 with TauxTva 20 gives HT 120 / 1.2 = 100 and TVA 20.
                if (_etape.TarifFixe_TTC > 0)
                {
                    QtyTotalJournee = 1;
                    avecTTC = true;

                    MontantTotalTTCEtape = _etape.TarifFixe_TTC;
                    MontantTotalHTEtape = MontantTotalTTCEtape / (1 + _etape.TauxTva / 100);
                    MontantTotalTvaEtape = MontantTotalTTCEtape - MontantTotalHTEtape;
                }
                else if (_etape.TarifFixe_HT > 0)
                {
                    // Fixed HT price: the TTC total is derived upward. Example: 100 HT at 20 gives
                    // 120 TTC and 20 TVA.
                    QtyTotalJournee = 1;
                    MontantTotalHTEtape = _etape.TarifFixe_HT;
                    MontantTotalTTCEtape = MontantTotalHTEtape * (1 + _etape.TauxTva / 100);
                    MontantTotalTvaEtape = MontantTotalTTCEtape - MontantTotalHTEtape;
                }
                else if (_etape.TarifFirstItem_TTC > 0)
                {
                    QtyTotalJournee = 1;
                    avecTTC = true;

                    // The first unit costs TarifFirstItem_TTC and each further unit costs
                    // TarifItemSuivant_TTC. Example: 3 units at 60 then 36 give 60 + 2 × 36 = 132
                    // TTC, and at 20 that is 110 HT and 22 TVA.
                    MontantTotalTTCEtape = _etape.TarifFirstItem_TTC + ((QtyItemOriginal - 1) * _etape.TarifItemSuivant_TTC);
                    MontantTotalHTEtape = MontantTotalTTCEtape / (1 + _etape.TauxTva / 100);
                    MontantTotalTvaEtape = MontantTotalTTCEtape - MontantTotalHTEtape;
                }
                else if (_etape.TarifFirstItem_HT > 0)
                {
                    // The same sliding scale on HT prices. Example: 50 first and 30 next for 3
                    // units give 110 HT, and at 20 that is 132 TTC.
                    QtyTotalJournee = 1;
                    MontantTotalHTEtape = _etape.TarifFirstItem_HT + ((QtyItemOriginal - 1) * _etape.TarifItemSuivant_HT);
                    MontantTotalTTCEtape = MontantTotalHTEtape * (1 + _etape.TauxTva / 100);
                    MontantTotalTvaEtape = MontantTotalTTCEtape - MontantTotalHTEtape;
                }


                // This grid row is queued for saving in m_LstLigneGrilleForBdd. It keeps the real
                // amounts whatever AfficherTarif says.
                LigneGrille ligneGrille = new LigneGrille();
                ligneGrille.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLivrTravel_ElementLivrer;
                ligneGrille.Libelle = strLibelleLigneForFacture;
                // The quantity is 1 whenever a tariff applied and 0 otherwise. The whole stage
                // price is then the unit amount.
                ligneGrille.NombreElement = (int)QtyTotalJournee;
                ligneGrille.Duree = 1;
                ligneGrille.MontantUnitaire = MontantTotalHTEtape;

                ligneGrille.QtyForLigneContrat = QtyTotalJournee;
                ligneGrille.MontantBaseForLigneContrat = MontantTotalHTEtape;

                // The reduction is applied to the stored TTC only when it lies strictly between 0
                // and 100. Example: 120 TTC with 10 gives 108. A value of 0, or of 100 and above,
                // keeps the full TTC.
                if (avecTTC)
                {
                    ligneGrille.TotalLigneTTC_A_Respecter = MontantTotalTTCEtape;// si tarif_TTC >0 on enregistre la valeur tel quel dans facture ( au lieu de recalculer )
                    if (_etape.PourcentageReduction > 0 && _etape.PourcentageReduction < 100)
                    {
                        ligneGrille.TotalLigneTTC_A_Respecter = MontantTotalTTCEtape * (1 - _etape.PourcentageReduction / 100m);
                    }
                }
                ligneGrille.TauxTvaLigne = _etape.TauxTva;

                ligneGrille.PourcentageReduction = _etape.PourcentageReduction;

                ligneGrille.IdItem = 0;
                ligneGrille.IdEvt = 0;
                ligneGrille.IdFactEntete = 0;
                // Links the grid row to the stage's master through IdMasterLoc. The item, event
                // and invoice header ids are set to 0.
                ligneGrille.IdMasterEvt = _etape.IdMasterLoc;

                m_LstLigneGrilleForBdd.Add(ligneGrille);

                #region Ligne rapport Trajet

                // The report line copies the grid row's type, quantity, reduction, base price and
                // rate, so the contract and invoice amounts start from the same figures.
                ligneRapport = new LigneRapport();

                ligneRapport.TypeLigneRapport = ligneGrille.TypeLigneGrille;
                ligneRapport.libelleLigne = strLibelleLigneForContrat;
                ligneRapport.Quantite = ligneGrille.QtyForLigneContrat;
                ligneRapport.PourcentageRemise = ligneGrille.PourcentageReduction;
                ligneRapport.PrixUnitaireHT = ligneGrille.MontantBaseForLigneContrat;
                ligneRapport.TauxTVA = ligneGrille.TauxTvaLigne;

                // Base HT times quantity. It is 0 when no tariff applied, since the quantity is
                // then 0.
                ligneRapport.TotalLigneHT = ligneGrille.MontantBaseForLigneContrat * ligneRapport.Quantite;
                if (avecTTC)
                {
                    // The report line keeps the same reduced TTC as the grid row, built from the
                    // same figures and the same 0 to 100 rule.
                    ligneRapport.TotalLigneTTC_A_Respecter = MontantTotalTTCEtape;// si tarif_TTC >0 on envoi le montant tel quel vers le contrat ( au lieu de recalculer )
                    if (ligneRapport.PourcentageRemise > 0 && ligneRapport.PourcentageRemise < 100)
                    {
                        ligneRapport.TotalLigneTTC_A_Respecter = MontantTotalTTCEtape * (1 - ligneRapport.PourcentageRemise / 100m);
                    }
                }
                // The HT total is reduced under the same strictly-between rule. Example: 100 HT
                // with 10 gives 90.
                if (ligneRapport.PourcentageRemise > 0 & ligneRapport.PourcentageRemise < 100)
                {
                    ligneRapport.TotalLigneHT = ligneRapport.TotalLigneHT * (1 - ligneRapport.PourcentageRemise / 100);
                }
                // TVA is worked out on the reduced HT. With 90 HT at 20 this is 18. For TTC-priced
                // stages, TotalLigneTTC_A_Respecter holds the TTC value to keep.
                ligneRapport.TotalLigneTva = ligneRapport.TotalLigneHT * ligneRapport.TauxTVA / 100;
                #endregion
            }
            return ligneRapport;
        }

        /// <summary>
        /// Builds the multi-line contract text for one stage. It prints the label, the item list,
        /// the dates and both points, with addresses on one line separated by dashes. Any stage
        /// type other than the three cases returns an empty string.
        /// </summary>
        private string BuildLibelleLigneForContrat(TravelEtape _etape, string _strItemALivrerForContrat, string _strAccALivrerForContrat, string _strDateDepart, string _strDateArrivee, string _strInfosGeopointDepartForContrat, string _strInfosGeopointArriveeForContrat, string _strListChauffeurs, string _strListVehicules, string _strRemarqueForContrat)
        {
            string strLibelle = string.Empty;
            // The two trip cases differ only in their "Type" line. Divers has no type line, prints
            // accessories inline, and adds the planned drivers and vehicles when they are known.
            switch (_etape.IdTypeEtape)
            {
                case (int)TravelEtapeTypeEnum.TrajetAllerArriveeChezClient:
                    strLibelle = "** TRAJET : " + _etape.Libelle + Environment.NewLine;
                    strLibelle += Environment.NewLine + _strItemALivrerForContrat + Environment.NewLine + Environment.NewLine;
                    // For the two trip cases, the accessory list starts on its own line after its
                    // caption. The accessory text itself has no trailing line break, so a remark
                    // that follows continues on that same line.
                    strLibelle += "Type : trajet aller " + Environment.NewLine;
                    strLibelle += "Date départ : " + _strDateDepart + Environment.NewLine;
                    strLibelle += "Date arrivée : " + _strDateArrivee + Environment.NewLine;
                    strLibelle += "Point départ : " + _strInfosGeopointDepartForContrat + Environment.NewLine;
                    strLibelle += "Point arrivée : " + _strInfosGeopointArriveeForContrat + Environment.NewLine;
                    if (_strAccALivrerForContrat != string.Empty)
                    {
                        strLibelle += "Accessoire(s) : " + Environment.NewLine + _strAccALivrerForContrat;
                    }
                    if (_strRemarqueForContrat != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForContrat + Environment.NewLine;
                    }
                    break;
                case (int)TravelEtapeTypeEnum.TrajetRetourDepartClient:
                    strLibelle = "** TRAJET : " + _etape.Libelle + Environment.NewLine;
                    strLibelle += Environment.NewLine + _strItemALivrerForContrat + Environment.NewLine + Environment.NewLine;
                    strLibelle += "Type : trajet retour " + Environment.NewLine;
                    strLibelle += "Date départ : " + _strDateDepart + Environment.NewLine;
                    strLibelle += "Date arrivée : " + _strDateArrivee + Environment.NewLine;
                    strLibelle += "Point départ : " + _strInfosGeopointDepartForContrat + Environment.NewLine;
                    strLibelle += "Point arrivée : " + _strInfosGeopointArriveeForContrat + Environment.NewLine;
                    if (_strAccALivrerForContrat != string.Empty)
                    {
                        strLibelle += "Accessoire(s) : " + Environment.NewLine + _strAccALivrerForContrat;
                    }
                    if (_strRemarqueForContrat != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForContrat + Environment.NewLine;
                    }
                    break;
                case (int)TravelEtapeTypeEnum.Divers:
                    strLibelle = "** TRAJET : " + _etape.Libelle + Environment.NewLine;
                    strLibelle += Environment.NewLine + _strItemALivrerForContrat + Environment.NewLine + Environment.NewLine;
                    strLibelle += "Date départ : " + _strDateDepart + Environment.NewLine;
                    strLibelle += "Date arrivée : " + _strDateArrivee + Environment.NewLine;
                    strLibelle += "Point départ : " + _strInfosGeopointDepartForContrat + Environment.NewLine;
                    strLibelle += "Point arrivée : " + _strInfosGeopointArriveeForContrat + Environment.NewLine;
                    // Divers prints the accessory text on the caption line and ends it with a line
                    // break, unlike the two trip cases.
                    if (_strAccALivrerForContrat != string.Empty)
                    {
                        strLibelle += "Accessoire(s)  : " + _strAccALivrerForContrat + Environment.NewLine;
                    }
                    // Driver and vehicle lines appear only when their lists are non-empty, and
                    // only for this stage type.
                    if (_strListChauffeurs != string.Empty)
                    {
                        strLibelle += "Chauffeur(s) prévu(s) : " + _strListChauffeurs + Environment.NewLine;
                    }
                    if (_strListVehicules != string.Empty)
                    {
                        strLibelle += "Véhicule(s) prévu(s) : " + _strListVehicules + Environment.NewLine;
                    }
                    if (_strRemarqueForContrat != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForContrat + Environment.NewLine;
                    }
                    break;

            };

            return strLibelle;
        }

        /// <summary>
        /// Builds the shorter invoice text. It gives a direction caption, one date, one address and
        /// the item list. Any other stage type returns an empty string.
        /// </summary>
        private string BuildLibelleLigneForFacture(TravelEtape _etape, string _strItemALivrerForFacture, string _strAccALivrerForFacture, string _strDateDepart, string _strDateArrivee, string _strInfosGeopointDepartForFacture, string _strInfosGeopointArriveeForFacture, string _strListChauffeurs, string _strListVehicules, string _strRemarqueForFacture)
        {
            string strLibelle = string.Empty;
            switch (_etape.IdTypeEtape)
            {
                case (int)TravelEtapeTypeEnum.TrajetAllerArriveeChezClient:
                    strLibelle = "Livraison / trajet sens aller " + Environment.NewLine;
                    // For all three types, the invoice shows the departure date and the arrival
                    // point's address, never the departure point.
                    strLibelle += "Date : " + _strDateDepart + Environment.NewLine;
                    // The invoice address text is multi-line, one part per line, as built by
                    // BuildInfosGeopoint.
                    strLibelle += "Adresse : " + _strInfosGeopointArriveeForFacture + Environment.NewLine;
                    strLibelle += "Elément(s) concerné(s) : " + Environment.NewLine + _strItemALivrerForFacture + Environment.NewLine;
                    if (_strRemarqueForFacture != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForFacture;
                    }
                    break;
                case (int)TravelEtapeTypeEnum.TrajetRetourDepartClient:
                    strLibelle = "Livraison / trajet sens retour " + Environment.NewLine;
                    strLibelle += "Date : " + _strDateDepart + Environment.NewLine;
                    strLibelle += "Adresse : " + _strInfosGeopointArriveeForFacture + Environment.NewLine;
                    strLibelle += "Elément(s) concerné(s) : " + Environment.NewLine + _strItemALivrerForFacture + Environment.NewLine;
                    if (_strRemarqueForFacture != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForFacture;
                    }
                    break;
                case (int)TravelEtapeTypeEnum.Divers:
                    strLibelle = "Livraison / trajet " + Environment.NewLine;
                    strLibelle += "Date : " + _strDateDepart + Environment.NewLine;
                    strLibelle += "Adresse : " + _strInfosGeopointArriveeForFacture + Environment.NewLine;
                    strLibelle += "Elément(s) concerné(s) : " + Environment.NewLine + _strItemALivrerForFacture + Environment.NewLine;

                    if (_strRemarqueForFacture != string.Empty)
                    {
                        strLibelle += "Remarque : " + _strRemarqueForFacture;
                    }
                    break;

            };

            return strLibelle;
        }

        /// <summary>
        /// Joins the stage's vehicle names with bare commas, with no spaces. Example: ["V1","V2"]
        /// gives "V1,V2". A null or empty list gives an empty string.
        /// </summary>
        private string BuildInfosVehiculeLivraison(TravelEtape _etape)
        {
            string strRetour = string.Empty;
            if (_etape.ListVehicules != null && _etape.ListVehicules.Count > 0)
            {
                int i = 1;
                foreach (string strVehicule in _etape.ListVehicules)
                {
                    // The counter starts at 1, so the separator is added before every name except
                    // the first.
                    if (i > 1) strRetour += ",";
                    strRetour += strVehicule;
                    i++;
                }
            }
            return strRetour;
        }

        /// <summary>
        /// Joins driver names the same way as the vehicles: comma-separated with no space, and
        /// empty when the list is null or empty.
        /// </summary>
        private string BuildInfosChauffeursLivraison(TravelEtape _etape)
        {
            string strRetour = string.Empty;
            if (_etape.ListChauffeurs != null && _etape.ListChauffeurs.Count > 0)
            {
                int i = 1;
                foreach (string strChauffeur in _etape.ListChauffeurs)
                {
                    if (i > 1) strRetour += ",";
                    strRetour += strChauffeur;
                    i++;
                }
            }
            return strRetour;
        }

        /// <summary>
        /// Appends one point's text to two strings at once. The contract text joins the label, the
        /// address lines and the postcode with city using " - ", while the invoice text puts each
        /// part on its own line. Contact and remark go on new lines in both. Nothing is appended
        /// when the point is null or its id is not positive.
        /// </summary>
        private void BuildInfosGeopoint(Geopoint _geopoint, ref string _strForContrat, ref string _strForFacture)
        {
            // Points with a non-positive id add nothing, so the caller's strings stay empty.
            if (_geopoint != null && _geopoint.IdGeoPoint > 0)
            {

                // The label is the first part, so when it is empty the first address part gets no
                // leading separator.
                if (_geopoint.Libelle != string.Empty)
                {
                    _strForContrat += _geopoint.Libelle;
                    _strForFacture += _geopoint.Libelle;
                }
                if (_geopoint.AdresseLigne1 != null && _geopoint.AdresseLigne1 != string.Empty)
                {
                    // A separator goes in only when something was already written. That way the
                    // first non-empty part never starts with " - " or a line break.
                    if (_strForContrat != string.Empty)
                    {
                        _strForContrat += " - ";
                    }
                    if (_strForFacture != string.Empty)
                    {
                        _strForFacture += System.Environment.NewLine;
                    }
                    _strForContrat += _geopoint.AdresseLigne1;
                    _strForFacture += _geopoint.AdresseLigne1;
                }

                if (_geopoint.AdresseLigne2 != null && _geopoint.AdresseLigne2 != string.Empty)
                {
                    if (_strForContrat != string.Empty)
                    {
                        _strForContrat += " - ";
                    }
                    if (_strForFacture != string.Empty)
                    {
                        _strForFacture += System.Environment.NewLine;
                    }
                    _strForContrat += _geopoint.AdresseLigne2;
                    _strForFacture += _geopoint.AdresseLigne2;
                }

                // Either value alone is enough to print this part. Postcode and city are always
                // joined by one space.
                if ((_geopoint.CodePostal != null && _geopoint.CodePostal != string.Empty) || (_geopoint.Ville != null && _geopoint.Ville != string.Empty))
                {
                    if (_strForContrat != string.Empty)
                    {
                        _strForContrat += " - ";
                    }
                    if (_strForFacture != string.Empty)
                    {
                        _strForFacture += System.Environment.NewLine;
                    }
                    _strForContrat += _geopoint.CodePostal + " " + _geopoint.Ville;
                    _strForFacture += _geopoint.CodePostal + " " + _geopoint.Ville;
                }

                // The contact starts a new line even in the contract text, and its caption begins
                // with a space.
                if (_geopoint.Contact != null && _geopoint.Contact != string.Empty)
                {
                    if (_strForContrat != string.Empty)
                    {
                        _strForContrat += System.Environment.NewLine;
                    }
                    if (_strForFacture != string.Empty)
                    {
                        _strForFacture += System.Environment.NewLine;
                    }
                    _strForContrat += " Contact : " + _geopoint.Contact;
                    _strForFacture += " Contact : " + _geopoint.Contact;
                }

                if (_geopoint.Descriptif != null && _geopoint.Descriptif != string.Empty)
                {
                    if (_strForContrat != string.Empty)
                    {
                        _strForContrat += System.Environment.NewLine;
                    }
                    if (_strForFacture != string.Empty)
                    {
                        _strForFacture += System.Environment.NewLine;
                    }
                    _strForContrat += " Remarque : " + _geopoint.Descriptif;
                    _strForFacture += " Remarque : " + _geopoint.Descriptif;
                }
            }
        }

        /// <summary>
        /// Writes each item as "  - 3x Label", identically into the contract and invoice text, and
        /// adds every quantity to _QtyItem. _QtyItem is added to, not reset, so the caller passes
        /// 0.
        /// </summary>
        private void BuildStrItemALivrerAndCountItem(TravelEtape etape, Dictionary<int, int> _dicoItem, ref string _strForContrat, ref string _strForFacture, ref int _QtyItem)
        {
            if (_dicoItem.Count > 0)
            {
                Item itemTemp = null;
                int i = 1;
                foreach (KeyValuePair<int, int> kvp in _dicoItem)
                {
                    // Ids that m_Items cannot resolve are left out of the text, yet their
                    // quantities still count toward _QtyItem below.
                    itemTemp = m_Items.getById(kvp.Key);
                    if (itemTemp != null)
                    {
                        _strForContrat = _strForContrat + "  - " + kvp.Value.ToString() + "x " + itemTemp.Libelle;
                        _strForFacture = _strForFacture + "  - " + kvp.Value.ToString() + "x " + itemTemp.Libelle;
                        // The line break depends on the entry's position among all entries,
                        // resolved or not. The last entry therefore ends without one.
                        if (i < _dicoItem.Count)
                        {
                            _strForContrat += Environment.NewLine;
                            _strForFacture += Environment.NewLine;
                        }
                    }
                    i++;
                    // Quantities add up even for items whose lookup failed. Example: {10:2, 11:1}
                    // gives _QtyItem 3.
                    _QtyItem = _QtyItem + kvp.Value;
                }
            }
        }

        /// <summary>
        /// Fills only the contract text, as a comma-separated list of accessory labels from
        /// m_Accessoires. The invoice string is left as it was.
        /// </summary>
        private void BuildStrAccALivrer(TravelEtape etape, Dictionary<int, int> _dicoAcc, ref string _strForContrat, ref string _strForFacture)
        {
            if (_dicoAcc.Count > 0)
            {
                Accessoire accTemp = null;
                int i = 1;
                foreach (KeyValuePair<int, int> kvp in _dicoAcc)
                {
                    accTemp = m_Accessoires.GetByIdAccessoire(kvp.Key);
                    if (accTemp != null)
                    {
                        _strForContrat = _strForContrat + accTemp.Libelle;
                        // The count is shown only above 1. Example: {A:1, B:3} gives "A, B ( 3x )
                        // ".
                        if (kvp.Value > 1)
                        {
                            _strForContrat = _strForContrat + " ( " + kvp.Value.ToString() + "x ) ";
                        }
                        // The comma depends on position among all entries, so the last entry gets
                        // none.
                        if (i > 0 && i < _dicoAcc.Count)
                        {
                            _strForContrat = _strForContrat + ", ";
                        }
                        
                    }
                    i++;
                }

            }
        }

        /// <summary>
        /// Splits the stage's links into item quantities and accessory quantities, both read from
        /// QtyItemLouerInEvt. One link can add to both dictionaries when it has an item id and an
        /// accessory id. Nothing happens if either dictionary is null or the stage has no links.
        /// </summary>
        private void RempliDicoItemsAccessoiresALivrer(TravelEtape _etape, ref Dictionary<int, int> dicoItem, ref Dictionary<int, int> dicoAcc)
        {
            if (dicoItem != null && dicoAcc != null)
            {

                if (_etape.LstItemAccessoireChantierALivrer != null && _etape.LstItemAccessoireChantierALivrer.Count > 0) // on prend  les matériels a livrer dans ce trajet/livraison
                {
                    foreach (LienItemAccessoireChantierEtapeEvent liaicee in _etape.LstItemAccessoireChantierALivrer)
                    {
                        // Links with a non-positive id are skipped for that dictionary only.
                        if (liaicee.IdItem > 0)
                        {
                            // An item id seen again keeps its first quantity. Example: two links
                            // for item 5 with 2 and 3 leave 2.
                            if (!dicoItem.ContainsKey(liaicee.IdItem))
                            {
                                dicoItem.Add(liaicee.IdItem, liaicee.QtyItemLouerInEvt);
                            }
                        }

                        if (liaicee.IdAccessoire > 0)
                        {
                            // Accessory quantities for the same id are summed. Example: 2 and 3
                            // for accessory 8 give 5.
                            if (dicoAcc.ContainsKey(liaicee.IdAccessoire))
                            {
                                dicoAcc[liaicee.IdAccessoire] = dicoAcc[liaicee.IdAccessoire] + liaicee.QtyItemLouerInEvt;
                            }
                            else
                            {
                                dicoAcc.Add(liaicee.IdAccessoire, liaicee.QtyItemLouerInEvt);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns the date alone when the time is not wanted, or when the time is exactly midnight
        /// to the second. Otherwise it returns date and time. Both forms follow the current
        /// culture's format.
        /// </summary>
        private string FormateDateTravel(DateTime _date, bool _afficheHeure)
        {
            string dateTravel = string.Empty;
            // Example: 14:30 with the time wanted prints date and time, while 00:00:00 prints the
            // date only, even with the time wanted.
            if (_afficheHeure == false || (_date.Hour == 0 && _date.Minute == 0 && _date.Second == 0))
            {
                dateTravel = _date.ToShortDateString();
            }
            else
            {
                dateTravel = _date.ToString();
            }
            return dateTravel;
        }

        /// <summary>
        /// Fetches a geopoint by id and returns its label, address lines, postcode with city,
        /// contact and remark, each on its own line. The result is empty when the id is not
        /// positive or the point is not found.
        /// </summary>
        private string ConstruitInfosGeopoint(int _idGeopoint)
        {
            string RetourGeopoint = string.Empty;
            if (_idGeopoint > 0)
            {
                Geopoint pGeopoint = m_svcTravel.GetGeopointById(_idGeopoint, null);
                if (pGeopoint != null && pGeopoint.IdGeoPoint > 0)
                {
                    if (pGeopoint.Libelle != string.Empty)
                    {
                        RetourGeopoint += pGeopoint.Libelle;
                    }
                    // Fields are compared only with an empty string here, not with null as
                    // BuildInfosGeopoint does.
                    if (pGeopoint.AdresseLigne1 != string.Empty)
                    {
                        if (RetourGeopoint != string.Empty)
                        {
                            RetourGeopoint += System.Environment.NewLine;
                        }
                        RetourGeopoint += pGeopoint.AdresseLigne1;
                    }

                    if (pGeopoint.AdresseLigne2 != string.Empty)
                    {
                        if (RetourGeopoint != string.Empty)
                        {
                            RetourGeopoint += System.Environment.NewLine;
                        }
                        RetourGeopoint += pGeopoint.AdresseLigne2;
                    }

                    if (pGeopoint.CodePostal != string.Empty || pGeopoint.Ville != string.Empty)
                    {
                        if (RetourGeopoint != string.Empty)
                        {
                            RetourGeopoint += System.Environment.NewLine;
                        }
                        RetourGeopoint += pGeopoint.CodePostal + " " + pGeopoint.Ville;
                    }

                    if (pGeopoint.Contact != string.Empty)
                    {
                        if (RetourGeopoint != string.Empty)
                        {
                            RetourGeopoint += System.Environment.NewLine;
                        }
                        // Unlike BuildInfosGeopoint, the contact and remark values go on the line
                        // after their caption.
                        RetourGeopoint += " Contact : " + System.Environment.NewLine + pGeopoint.Contact;
                    }

                    if (pGeopoint.Descriptif != string.Empty)
                    {
                        if (RetourGeopoint != string.Empty)
                        {
                            RetourGeopoint += System.Environment.NewLine;
                        }
                        RetourGeopoint += " Remarque : " + System.Environment.NewLine + pGeopoint.Descriptif;
                    }
                }
            }
            return RetourGeopoint;
        }

        #endregion liv
    }
}
