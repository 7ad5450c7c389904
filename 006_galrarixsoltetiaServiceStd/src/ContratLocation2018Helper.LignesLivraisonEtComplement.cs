/*
 * Builds the report lines for the delivery block and the complement block of a rental printout
 * that covers several contracts under one master contract. For delivery,
 * CreateLignesElementsLivrer walks the ordered contracts and prices each delivery through
 * CreateLignesLivraison. It adds each line's totals to the master and can merge all lines into one
 * through RegroupeLigneLivraison, whose label CreateLibelleLivraison builds from the global item
 * list and dictionaries that CreateLignesLivraison fills on the master. Each priced delivery also
 * queues a LigneGrille in m_LstLigneGrilleForBdd. For complements, CreateLignesComplement gathers
 * specific-tariff, manual and insurance lines, regroups them, then appends deposit and
 * down-payment lines. Master totals and dictionaries are accumulated in place, so running these
 * builders again on the same master adds to them a second time.
 */
using System;
using System.Data.SqlClient;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.Text;
using MySql.Data.MySqlClient;

using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.CoreStd;







namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {

        #region Lignes Elements à livrer 
        //**********************************************************************

        private LigneRapportList CreateLignesElementsLivrer(MasterContratLocation _MasterContrat, OptionsPrinting _options)
        {
            // Scratch list holding one delivery line per qualifying contract; it is returned as is
            // or handed to RegroupeLigneLivraison.
            LigneRapportList lstLigneTmp = new LigneRapportList() ;
            LigneRapportList lstRetour = null ;
            // With no contracts the loop is skipped, and the result is an empty list either way,
            // since grouping an empty list also yields an empty list.
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count > 0)
            {
                LigneRapport lig ;
                
                foreach( ContratLocation cont in _MasterContrat.lstContratLoc )
                {
                    if (cont.Tarification_2018 != null)
                    {
                        // A contract gets a delivery line only if it is not in free tariff mode,
                        // has a delivery event with a positive id and has at least one item to
                        // deliver.
                        if (cont.Tarification_2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre) // En commande
                        {
                            if (cont != null && cont.Livraison != null && cont.Livraison.IdEvenement > 0)
                            {
                                if (cont.ListItemALivrer != null && cont.ListItemALivrer.Count > 0)
                                {
                                    // The contract's own delivery subtotal is zeroed here; the
                                    // delivery amounts are then added only to the master's totals
                                    // below.
                                    cont.TotalHTBlocLivr = 0;
                                    // Besides returning the line, this call fills the master's
                                    // global item list, quantity, trip and address dictionaries
                                    // that the merged label reads later.
                                    lig = CreateLignesLivraison(_MasterContrat, cont, _options);
                                    lstLigneTmp.Add(lig);

                                    
                                    // Master totals are accumulated from the individual lines
                                    // before any merge, so they stay the same whether or not
                                    // grouping is requested.
                                    _MasterContrat.TotalHTBlocLivr += lig.TotalLigneHT ; 
                                    _MasterContrat.TotalTvaLivr += lig.TotalLigneTva ;
                                    

                                }
                            }
                            _MasterContrat.LstLigneRapportElementLivrer = lstRetour ; 
                        }
                    }
                    
                }
            }
            // With grouping on, the lines of all contracts collapse into the first title line, if
            // any, plus one merged delivery line.
            if (_options.RegrouperLigneLivraison == true)
            {
                lstRetour = RegroupeLigneLivraison(_MasterContrat, lstLigneTmp) ;     
            }
            else
            {
                lstRetour = lstLigneTmp ; 
            }
            return lstRetour  ;
        }

        /// <summary>
        /// Merges delivery lines into at most two lines: the first title-type line found, then one
        /// line whose total HT is the sum of all input lines. A null or empty input yields an empty
        /// list.
        /// </summary>
        private LigneRapportList RegroupeLigneLivraison(MasterContratLocation _MasterContrat, LigneRapportList _lstLigneAvantRegroupement)
        {
            LigneRapportList lstRelour = new LigneRapportList() ;
            
            if(_lstLigneAvantRegroupement != null && _lstLigneAvantRegroupement.Count>0)
            { 
                foreach (LigneRapport ligne in _lstLigneAvantRegroupement)
                {
                    // Only the first title line is copied; the break stops the scan there.
                    if (ligne.TypeLigneRapport == (short)LigneGrilleTypeEnum.TitreBlocElementALivrer)
                    { 
                        lstRelour.Add(ligne) ; 
                        break ; 
                    }    
                }   

                // On créer une ligne 
                LigneRapport ligneRegroupee = new LigneRapport() ; 
                ligneRegroupee.TypeLigneRapport = (short)LigneGrilleTypeEnum.GrilleLivr_ElementLivrer ; 
                // The label lists all items and addresses gathered on the master, not just those
                // of one contract.
                ligneRegroupee.libelleLigne = this.CreateLibelleLivraison(_MasterContrat) ; 
                // Quantity is 1, so the unit price below carries the whole merged amount.
                ligneRegroupee.Quantite = 1 ;
                // The TVA rate and the discount are taken from the first input line only.
                ligneRegroupee.TauxTVA = _lstLigneAvantRegroupement[0].TauxTVA ; 
                ligneRegroupee.PourcentageRemise = _lstLigneAvantRegroupement[0].PourcentageRemise ; 
                foreach (LigneRapport ligne in _lstLigneAvantRegroupement)
                {
                    // Each input total HT is already net of its own discount, so this sum is a net
                    // amount.
                    ligneRegroupee.TotalLigneHT += ligne.TotalLigneHT ; 
                }

                // The unit price is derived from the summed total before the discount, e.g. 270
                // with 10 % gives 300. The quantity stays 1.
                if (ligneRegroupee.PourcentageRemise > 0 && ligneRegroupee.PourcentageRemise < 100)
                    ligneRegroupee.PrixUnitaireHT = ligneRegroupee.TotalLigneHT / (1 - (ligneRegroupee.PourcentageRemise / 100)) ; 
                else
                    ligneRegroupee.PrixUnitaireHT = ligneRegroupee.TotalLigneHT ;

                // TVA is computed on the summed total with the first line's rate, e.g. 300 HT at a
                // rate of 20 gives 60.
                ligneRegroupee.TotalLigneTva = ligneRegroupee.TotalLigneHT * ligneRegroupee.TauxTVA / 100 ; 
                

                lstRelour.Add(ligneRegroupee) ; 

            }
            return lstRelour ;
        }

        /// <summary>
        /// Builds the merged delivery label from the master's global item list and quantity
        /// dictionary and from the per-contract address texts, all filled earlier by
        /// CreateLignesLivraison. A section with no content is left out, leaving only the fixed
        /// opening words.
        /// </summary>
        private string CreateLibelleLivraison(MasterContratLocation _MasterContrat)
        {
            string libelle = "Livraison de l'ensemble " ;
            string elements = "" ;
            int nbElement = 0 ;
            string adresses ;
            int indexContrat ;

            // éléments à livrer
            if (_MasterContrat.ListItemALivrerGlobale.Count > 0)
            {
                foreach (Item item in _MasterContrat.ListItemALivrerGlobale)
                {
                    // Items without an entry in the quantity dictionary are skipped, so only items
                    // that had a rented quantity are printed.
                    if (_MasterContrat.DicoQtyItemALivrerGlobal.ContainsKey(item.IdItem))
                    {
                        if (nbElement > 0)
                        {
                            elements += "  |  " ;
                        }
                        // Each entry reads as quantity, "x ", then the label, e.g. "3x " followed
                        // by the item label, and entries are separated by "  |  ".
                        elements = elements + _MasterContrat.DicoQtyItemALivrerGlobal[item.IdItem].ToString() + "x " + item.Libelle ;
                        // The reference is added in parentheses only when it is not empty.
                        if (item.Reference != "")
                        {
                            elements = elements + " (" + item.Reference + ") " ;
                        }
                        nbElement++ ;
                    }
                }
            }

            // adresses de livraison
            adresses = "" ;
            indexContrat = 0 ;
            // Contracts are walked in lstContratLoc order, so the addresses appear in contract
            // order.
            if (_MasterContrat.DicoAdresseLivrParContratGlobal.Count > 0)
            {
                foreach (ContratLocation contrat in _MasterContrat.lstContratLoc)
                {
                    if (_MasterContrat.DicoAdresseLivrParContratGlobal.ContainsKey(contrat.NumContrat))
                    {
                        // indexContrat counts every contract, including those without an address,
                        // so a line break goes before any address whose contract is not first in
                        // the list.
                        if (indexContrat > 0)
                        {
                            adresses += Environment.NewLine ;
                        }
                        string adresse = _MasterContrat.DicoAdresseLivrParContratGlobal[contrat.NumContrat] ;
                        // A one-character address text is appended on its own. A longer one goes
                        // on a new line after "loc n° : " and the contract number.
                        if (adresse.Length == 1)
                        {
                            if (adresse != null && adresse != "")
                            {
                                adresses += adresse ;
                            }
                        }
                        else if (adresse.Length > 1)
                        {
                            if (adresse != null && adresse != "")
                            {
                                // Address texts from ConstruitInfosAdresseLivraison begin with a
                                // line break when the delivery has a positive event id, so the
                                // details start below this prefix.
                                adresses = adresses + Environment.NewLine + "loc n° : " + contrat.NumContrat.ToString() + adresse ;
                            }
                        }
                    }
                    indexContrat++ ;
                }
            }

            if (elements != "")
            {
                // Each section gets a header line preceded by a blank line, giving: opening words,
                // break, break, header, break, content.
                elements = Environment.NewLine + "-- élément(s) à livrer : " + Environment.NewLine + elements ;
                libelle = libelle + Environment.NewLine + elements ;
            }
            if (adresses != "")
            {
                adresses = Environment.NewLine + "-- adresse(s) : " + Environment.NewLine + adresses ;
                libelle = libelle + Environment.NewLine + adresses ;
            }
            return libelle ;
        }

        /// <summary>
        /// Builds the delivery line for one contract. As side effects it adds the rented quantities
        /// to the master's global quantities and item list. When tariffs are shown and an automatic
        /// delivery tariff exists, it also records the trip count, the address text and a
        /// LigneGrille for the database list.
        /// </summary>
        private LigneRapport CreateLignesLivraison(MasterContratLocation _MasterContrat , ContratLocation _contrat, OptionsPrinting _options)
        {
            // QtyTotal drives per-element pricing; NbTrajet and NbCalcul multiply into the billed
            // quantity.
            int QtyTotal = 0 ;
            int NbTrajet = 0 ;
            decimal total = 0;
            
            // These stay empty unless the priced branch formats the delivery dates.
            string DateLivraisonAller = "";
            string DateLivraisonRetour = "";
            string libelle = "" ;
            LigneRapport retour ;
            
            int NbCalcul = 0;

            if (_contrat.ListItemALivrer.Count > 0)
            {
                // Items missing from DicoQtyItemLouer add nothing to QtyTotal.
                foreach (Item item in _contrat.ListItemALivrer)
                {
                   if (_contrat.DicoQtyItemLouer.ContainsKey(item.IdItem))
                   {
                        QtyTotal += _contrat.DicoQtyItemLouer[item.IdItem];
                   }

                    // On ajoute la quantité à livrer
                    if (_MasterContrat.DicoQtyItemALivrerGlobal.ContainsKey(item.IdItem) && _contrat.DicoQtyItemLouer.ContainsKey(item.IdItem))
                    {
                        _MasterContrat.DicoQtyItemALivrerGlobal[item.IdItem] += _contrat.DicoQtyItemLouer[item.IdItem];
                    }
                    else if (_contrat.DicoQtyItemLouer.ContainsKey(item.IdItem))
                    {
                        _MasterContrat.DicoQtyItemALivrerGlobal[item.IdItem] = _contrat.DicoQtyItemLouer[item.IdItem];
                    }

                    // Each item id enters the global list once, even without a quantity, but
                    // CreateLibelleLivraison prints only the items that have one.
                    if (!_MasterContrat.ListItemALivrerGlobale.ContainsItem(item.IdItem))
                    {
                        _MasterContrat.ListItemALivrerGlobale.Add(item);
                    }
                }
            }

            // Pricing needs an automatic delivery tariff with a positive id and AfficherTarif set;
            // otherwise the else branch returns a line that carries only a label.
            if (_contrat.Tarification_2018.TarificationLivraisonAuto != null 
                && _contrat.Tarification_2018.TarificationLivraisonAuto.IdTarification>0
                && _options.AfficherTarif == true)
            {
                // A flat-rate tariff bills per trip with NbCalcul set to 1; otherwise each
                // delivered element is billed per trip, with NbCalcul set to QtyTotal.
                if (_contrat.Tarification_2018.TarificationLivraisonAuto.Forfait_Livr)
                {
                    NbTrajet = _contrat.Tarification_2018.TarificationLivraisonAuto.NbTrajetLivr;
                    NbCalcul = 1;
                    libelle = "Type Tarification : par trajet (" + NbTrajet.ToString() + ")";
                }
                else
                {
                    NbTrajet = _contrat.Tarification_2018.TarificationLivraisonAuto.NbTrajetLivr;
                    NbCalcul = QtyTotal;
                    libelle = "Type Tarification : par élément livré (" + QtyTotal.ToString() + ") x nb trajet (" + NbTrajet.ToString() + ")";
                }
                // A zero trip count is raised to 1 only after the label is written, so the label
                // can show 0 while the quantity uses 1.
                if (NbTrajet == 0)
                {
                    NbTrajet = 1;
                }

                // A fixed-total tariff uses TotalFixeHT as the unit amount; otherwise the unit
                // amount is base plus price per km times distance, e.g. 50 + 0.5 × 40 = 70.
                if (_contrat.Tarification_2018.TarificationLivraisonAuto.TypeTotal == (short)EnumTypeTotalTarification.TotalFixe)
                {
                    total = _contrat.Tarification_2018.TarificationLivraisonAuto.TotalFixeHT;
                }
                else
                {
                    total = _contrat.Tarification_2018.TarificationLivraisonAuto.TarifBaseHT + _contrat.Tarification_2018.TarificationLivraisonAuto.PrixKM * _contrat.Tarification_2018.TarificationLivraisonAuto.Distance;
                }

                // A start date at exactly midnight prints as a short date; any other time prints
                // as date and time.
                if (_contrat.Livraison.DateDebut.Hour == 0 && _contrat.Livraison.DateDebut.Minute == 0 && _contrat.Livraison.DateDebut.Second == 0)
                {
                    DateLivraisonAller = _contrat.Livraison.DateDebut.ToShortDateString();
                }
                else
                {
                    DateLivraisonAller = _contrat.Livraison.DateDebut.ToString();
                }
                
                if (_contrat.Livraison.DateFin.Hour == 0 && _contrat.Livraison.DateFin.Minute == 0 && _contrat.Livraison.DateFin.Second == 0)
                {
                    DateLivraisonRetour = _contrat.Livraison.DateFin.ToShortDateString();
                }
                else
                {
                    // Reglage bug déplacement -_- 
                    if (_contrat.Livraison.DateFin.Minute == 59 && _contrat.Livraison.DateFin.Second == 0)
                    {
                        // An end time at :59:00 prints one minute later, and one at :59 seconds
                        // prints one second later, e.g. 17:59:00 and 17:59:59 both show as
                        // 18:00:00.
                        DateLivraisonRetour = (_contrat.Livraison.DateFin.AddMinutes(1)).ToString();
                    }
                    else if (_contrat.Livraison.DateFin.Second == 59)
                    {
                        DateLivraisonRetour = (_contrat.Livraison.DateFin.AddSeconds(1)).ToString();
                    }
                    else
                    {
                        DateLivraisonRetour = _contrat.Livraison.DateFin.ToString();
                    }
                }
                
                // Trip counts add up per contract number across calls.
                if (_MasterContrat.DicoNbTrajetParContratGlobal.ContainsKey(_contrat.NumContrat))
                {
                    _MasterContrat.DicoNbTrajetParContratGlobal[_contrat.NumContrat] += NbTrajet;
                }
                else
                {
                    _MasterContrat.DicoNbTrajetParContratGlobal[_contrat.NumContrat] = NbTrajet;
                }

                // Only the first address text per contract number is kept; CreateLibelleLivraison
                // reads it for the merged label.
                if (!_MasterContrat.DicoAdresseLivrParContratGlobal.ContainsKey(_contrat.NumContrat))
                {
                    _MasterContrat.DicoAdresseLivrParContratGlobal[_contrat.NumContrat] = this.ConstruitInfosAdresseLivraison(_contrat, DateLivraisonAller, DateLivraisonRetour);
                }


                // Pour bdd 
                LigneGrille ligneG = new LigneGrille();
                // The grid line holds the billed quantity, trips × NbCalcul, and the unit amount
                // before discount, e.g. 4 elements and 2 trips per element gives 8 at 70 each.
                ligneG.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleLivr_ElementLivrer;
                ligneG.Libelle = "Livraison élément(s) de la location n°" + _contrat.Location.IdEvenement.ToString() + Environment.NewLine + libelle;
                ligneG.NombreElement = NbTrajet * NbCalcul;
                ligneG.Duree = NbTrajet * NbCalcul;
                ligneG.MontantUnitaire = total;
                ligneG.QtyForLigneContrat = (NbTrajet * NbCalcul);
                ligneG.MontantBaseForLigneContrat = total;
                ligneG.TauxTvaLigne = _contrat.Tarification_2018.TarificationLivraisonAuto.TauxTVA;
                ligneG.PourcentageReduction = _contrat.Tarification_2018.TarificationLivraisonAuto.PourcentageReduction;
                ligneG.IdItem = 0;
                // The row is linked to the delivery event and to the master location, with no item
                // and no invoice header.
                ligneG.IdEvt = _contrat.Livraison.IdEvenement;
                ligneG.IdFactEntete = 0;
                ligneG.IdMasterEvt = _contrat.Location.IdMasterLocation;
                // This list is not cleared here, so it grows by one row for every priced delivery.
                m_LstLigneGrilleForBdd.Add(ligneG);

                retour = new LigneRapport();
                retour.TypeLigneRapport = ligneG.TypeLigneGrille;
                // The report label is the grid label followed by the vehicle, dates, address and
                // contact text.
                retour.libelleLigne = ligneG.Libelle;
                retour.libelleLigne += this.ConstruitInfosAdresseLivraison(_contrat, DateLivraisonAller, DateLivraisonRetour);
                retour.Quantite = ligneG.QtyForLigneContrat;
                retour.PourcentageRemise = ligneG.PourcentageReduction;
                retour.PrixUnitaireHT = ligneG.MontantBaseForLigneContrat;
                retour.TauxTVA = ligneG.TauxTvaLigne;
                // Example: 70 × 8 = 560 HT, a discount of 10 gives 504, and a TVA rate of 20 gives
                // 100.8. A discount of 0, or of 100 and above, leaves the total undiscounted.
                retour.TotalLigneHT = ligneG.MontantBaseForLigneContrat * retour.Quantite;
                if (retour.PourcentageRemise > 0 && retour.PourcentageRemise < 100)
                    retour.TotalLigneHT = retour.TotalLigneHT * (1 - (retour.PourcentageRemise / 100));

                retour.TotalLigneTva = retour.TotalLigneHT * retour.TauxTVA / 100;
            }
            else
            {
                // This line carries no amounts, and the date strings are still empty, so the
                // address text shows empty Aller and Retour values.
                retour = new LigneRapport();
                
                // si trajet non compté en mode tarification auto
                if (_contrat.Tarification_2018 != null && _contrat.Tarification_2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre)
                {
                    // Outside free tariff mode the label names the location and the delivered
                    // quantity; otherwise it starts from the address text alone.
                    retour.libelleLigne = "Livraison élément(s) de la location  n°" + _contrat.Location.IdEvenement.ToString() + Environment.NewLine + "Elément livré : " + QtyTotal.ToString();
                }
                retour.libelleLigne += this.ConstruitInfosAdresseLivraison(_contrat, DateLivraisonAller, DateLivraisonRetour);
            }
            return retour;
        }


        /// <summary>
        /// Formats a contract's delivery vehicle, trip dates, address and contact as text. The
        /// vehicle list is loaded from m_svcVehiculeLivr the first time it is needed and kept in
        /// m_VehiculesLivraison for later calls.
        /// </summary>
        protected string ConstruitInfosAdresseLivraison(ContratLocation _contrat, string _dateAller, string _dateRetour)
        {
            StringBuilder str = new StringBuilder() ;
            VehiculeLivraison vehicule = null ;
            string dates = "Aller : " + _dateAller + " | " + "Retour : " + _dateRetour;
            if (_contrat.Livraison.IdVehiculeLivraison > 0)
            {
                // An empty cache triggers a reload; a null answer becomes an empty list so Find
                // can still run.
                if (m_VehiculesLivraison == null || m_VehiculesLivraison.Count == 0)
                {
                    m_VehiculesLivraison = m_svcVehiculeLivr.GetVehiculeLivraisonList() ;
                    if (m_VehiculesLivraison == null)
                        m_VehiculesLivraison = new VehiculeLivraisonList() ; 
                }
                            
                // A vehicle id with no match in the list adds nothing.
                vehicule = m_VehiculesLivraison.Find(x => x.id == _contrat.Livraison.IdVehiculeLivraison);
                if (vehicule != null && vehicule.Libelle != "")
                {
                    str.Append(Environment.NewLine + "Véhicule livraison :" + vehicule.Libelle);
                }
            }

            // The dates, address and contact appear only for a delivery event with a positive id.
            if ((_contrat.Livraison != null) && _contrat.Livraison.IdEvenement > 0)
            {
                // The address line is written when any of street, postcode or city is non-empty,
                // with the parts joined by spaces.
                str.AppendLine(Environment.NewLine + dates); 
                
                // adresse 
                if (_contrat.Livraison.AdresseLivraison != "" || _contrat.Livraison.CPLivraison != "" || _contrat.Livraison.VilleLivraison != "")
                    str.AppendLine(_contrat.Livraison.AdresseLivraison + " " + _contrat.Livraison.CPLivraison + " " + _contrat.Livraison.VilleLivraison);
                // contact
                if(_contrat.ContactLivraison!= null && _contrat.ContactLivraison != "") 
                {
                    // Line breaks are removed from the contact and written back to the contract,
                    // so the contract's value is changed as well.
                    _contrat.ContactLivraison = _contrat.ContactLivraison.Replace("\r\n", "");
                    str.Append(_contrat.ContactLivraison);
                }
            }
            return str.ToString() ; 
        }


        #endregion


        #region Lignes complément

        //**********************************************************************

        private LigneRapportList CreateLignesComplement(MasterContratLocation _MasterContrat, OptionsPrinting _options)
        {
            // Specific-tariff, manual and insurance lines are gathered first into the same list.
            LigneRapportList lstRetour = new LigneRapportList() ;
            ConstruitLignesTarificationSpecifique(_MasterContrat, _options, lstRetour);
            ConstruitLignesSaisiesManuellement(_MasterContrat, _options, lstRetour);
            ConstruitLignesAssuranceLoc(_MasterContrat, _options, lstRetour);

            // The list is replaced by the regrouped one, so the deposit and down-payment calls act
            // on it and whatever they add is not passed through RegroupeLignesBlocComplement.
            lstRetour = RegroupeLignesBlocComplement(lstRetour) ; 

            ConstruitLignesArrhes(_MasterContrat, _options, lstRetour);
            ConstruitLignesAcompte(_MasterContrat, _options, lstRetour);

            return lstRetour ;
        }

        /// <summary>
        /// Builds a title row for the complement block with every amount and rate at zero, so it
        /// adds nothing when the line totals are summed.
        /// </summary>
        private LigneRapport CreateLigneTitreComplement(string _titre)
        {
            LigneRapport retour = new LigneRapport();
            retour.TypeLigneRapport = (short)LigneGrilleTypeEnum.TitreBlocComplement;
            retour.libelleLigne = _titre;
            retour.Quantite = 0;
            retour.PourcentageRemise = 0;
            retour.PrixUnitaireHT = 0;
            retour.TauxTVA = 0;
            retour.TotalLigneHT = 0;
            retour.TotalLigneTva = 0;
            return retour;
        }

        
        #region TarificationSpecifique

        /// <summary>
        /// For each contract not in free mode that has specific automatic tariffs, gathers per-item
        /// and whole-equipment lines in a scratch list. It adds them to the contract's complement
        /// totals, then to the shared report list; the master then receives each contract's totals.
        /// </summary>
        private void ConstruitLignesTarificationSpecifique(MasterContratLocation _MasterContrat, OptionsPrinting _options, LigneRapportList _lstLigneRapport)
        {
            // Tarif Bien immobilier      (matériel ou Immobilier)
            // ----------
            if (_MasterContrat.lstContratLoc != null && _MasterContrat.lstContratLoc.Count>0)
            {
                // One scratch list is reused and cleared for each contract, so lines never carry
                // over between contracts.
                LigneRapportList tmpListLigneRapport = new LigneRapportList(); 

                foreach (ContratLocation contrat in _MasterContrat.lstContratLoc)
                {
                    tmpListLigneRapport.Clear();
                    // The day count is kept in a field, holding the current contract's value while
                    // that contract's lines are built.
                    m_NbJourLocationForTarificationBienImmo = 0;
                    m_NbJourLocationForTarificationBienImmo = this.CalculNombreJourLocation(contrat, _options, null);

                    if (contrat.Tarification_2018 != null && contrat.Tarification_2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre)  // En commande
                    {
                        if(contrat.Tarification_2018.TarificationLocationAuto != null && contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique != null)
                        {
                            // Tarif spécifique  par item :
                            foreach (Item item in contrat.ListItemLouer)
                            {
                                // Only the Item2018 group yields per-item lines; the other groups
                                // fall through without adding a line.
                                switch (item.IdItemGroup)
                                {
                                    case (short)ItemGroupTypeEnum.Generic:
                                        break;
                                    case (short)ItemGroupTypeEnum.MaterielTP:
                                        break;
                                    case (short)ItemGroupTypeEnum.BienImmobilier:
                                        break;
                                    case (short)ItemGroupTypeEnum.Item2018:             // Tarifs spécifique bien immobilier
                                        {
                                            if (contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationImmo != null)
                                            {
                                                // The Item2018 record is fetched by item id; items
                                                // with no record are skipped.
                                                Item2018 item2018 = m_svcIt2018.GetItem2018ByIdItem(item.IdItem);
                                                if (item2018 != null)
                                                {
                                                    this.CreateLigneTarificationSpecifiqueImmo_ParItem(item2018, item2018.TarifBaseItem, contrat, tmpListLigneRapport);
                                                    this.CreateLigneTarificationSpecifiqueMatTP_ParItem(item2018, item2018.TarifBaseItem, contrat, tmpListLigneRapport);
                                                }
                                            }
                                        }
                                        break;
                                    default:
                                        break;
                                }
                            }

                            // Tarif spécifique sur l'ensemble de l'équipement :
                            //------------------------------------------------------

                            // Spécifique matériel (ensemble de l'équipement)
                            if (contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP != null)
                            {
                                // Material fees, then property amounts, are added once per
                                // contract, after all per-item lines.
                                this.CreateLigneTarificationSpecifiqueMatTP_Unique(contrat, tmpListLigneRapport);
                            }

                            // Spécifique immo (ensemble de l'équipement)
                            if (contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationImmo != null)
                            {
                                this.CreateLigneTarificationSpecifiqueImmo_Unique(contrat, tmpListLigneRapport);
                            }

                            // Calcul des total HT & Tva sur le document de location Bloc complement
                            if (tmpListLigneRapport.Count > 0)
                            {
                                // Contract totals are taken before the display values are cleared,
                                // so hiding tariffs blanks the printed line but leaves the totals
                                // unchanged.
                                foreach (LigneRapport lig in tmpListLigneRapport)
                                {
                                    contrat.TotalTvaComplement += lig.TotalLigneTva;
                                    contrat.ToTalHTBloComplement += lig.TotalLigneHT;

                                    if (_options.AfficherTarif == false)
                                    {
                                        lig.TotalLigneHT = 0;
                                        lig.TotalLigneTva = 0;
                                        lig.PrixUnitaireHT = 0;
                                        lig.PourcentageRemise = 0;
                                        lig.TauxTVA = 0;
                                    }
                                    _lstLigneRapport.Add(lig) ;
                                }
                            }
                        }
                    }
                    // The master adds the contract's full complement totals, including any amount
                    // the contract held before this call, and does so for every contract,
                    // free-mode ones included.
                    _MasterContrat.ToTalHTBlocComplement += contrat.ToTalHTBloComplement;
                    _MasterContrat.TotalTvaComplement += contrat.TotalTvaComplement;
                }
            }

            
        }

        /// <summary>
        /// Adds one line per positive material fee in a fixed order: setup, cleaning, fuel, repair,
        /// then miscellaneous. A builder that returns null adds nothing.
        /// </summary>
        private void CreateLigneTarificationSpecifiqueMatTP_Unique(ContratLocation _contrat, LigneRapportList _tmpListLigneRapport)
        {
            // Appelé si le contrat comprend des spécifiques matériel (tous items confondus)

            TarificationSpecifMaterielTP tarifSpecif = _contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP;
            LigneRapport ligneR;

            if (tarifSpecif.FraisMiseEnService > 0)
            {
                ligneR = CreateLigneFraisMiseEnRoute(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.FraisNettoyage > 0)
            {
                ligneR = CreateLigneFraisNettoyage(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.FraisCarburant > 0)
            {
                ligneR = CreateLigneFraisCarburant(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.FraisReparation > 0)
            {
                ligneR = CreateLigneFraisReparation(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.FraisDivers > 0)
            {
                ligneR = CreateLignefraisDivers(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
        }

        /// <summary>
        /// Adds one line per positive property amount in a fixed order: vehicle, leisure, phone,
        /// then miscellaneous fees. A builder that returns null adds nothing.
        /// </summary>
        private void CreateLigneTarificationSpecifiqueImmo_Unique(ContratLocation _contrat, LigneRapportList _tmpListLigneRapport)
        {
            TarificationSpecifImmo tarifSpecif ;
            tarifSpecif = _contrat.Tarification_2018.TarificationLocationAuto.TarificationSpecifique.TarificationImmo;
            LigneRapport ligneR;
            if (tarifSpecif.MontantVehicule > 0)
            {
                ligneR = CreateLigneVehicule(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.MontantLoisir > 0)
            {
                ligneR = CreateLigneLoisirSupp(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.MontantTel > 0)
            {
                ligneR = CreateLigneTelSupp(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
            if (tarifSpecif.MontantFraisDivers > 0)
            {
                ligneR = CreateLigneFraisDiversImmo(_contrat, tarifSpecif);
                if (ligneR != null)
                {
                    _tmpListLigneRapport.Add(ligneR);
                }
            }
        }

        private void CreateLigneTarificationSpecifiqueMatTP_ParItem(Item _tmpItem , TarifsBaseItem _tarifBase, ContratLocation _contrat, LigneRapportList _tmpListLigneRapport)
        {
        }







        #endregion
        #endregion

    }
}
