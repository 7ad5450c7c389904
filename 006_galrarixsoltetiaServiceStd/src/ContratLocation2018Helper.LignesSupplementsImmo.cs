using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        #region =========== Lignes de facturation manuelles ===========

        // LigneRapport liée à la Wifi
        protected LigneRapport CreateLigneWifi(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // The billed quantity for this line is the number of rental days used for property
            // pricing, taken as is. With 7 days and a wifi rate of 2.50, the totals are 17.50.
            decimal m_NbNuitee = m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Accès Wifi)
            tmpLineGill.ValeurCol1 = "Accès Wifi";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifWifi);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifWifi * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifWifi * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Wifi;
            // The report line below copies its label from Libelle, not ValeurCol1, so a change
            // here shows on the returned line.
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifWifi;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifWifi;
            // Every line of the contract takes the VAT rate from the contract's automatic pricing.
            // Tarification_2018 and TarificationLocationAuto must be set before any of these
            // methods is called.
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            // Ties the grid line to the item whose base rates were passed in.
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            // Set to 0 here, so the queued grid line carries no invoice header.
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // The report line is filled from the grid line, so every grid field it reads must be
            // set above this point.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            // A discount is applied only when it is strictly between 0 and 100. With
            // PourcentageReduction set to 0 above, this branch is skipped, and the net total stays
            // unit price times quantity.
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                // For example, 200 with a 25% discount gives 200 × 0.75 = 150.
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            // The rate is a percentage. A net total of 150 at 20 gives 30 of VAT.
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            // The grid line has already been queued at this point, so the caller gets the report
            // line while the grid line waits in m_LstLigneGrilleForBdd.
            return tmpLineFact;
        }

        /// <summary>
        /// Builds the electricity line. It is charged per rental day at TarifElec, and a matching
        /// grid line is queued for saving, as for wifi.
        /// </summary>
        protected LigneRapport CreateLigneElec(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            decimal m_NbNuitee = m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Frais électricité)
            tmpLineGill.ValeurCol1 = "Frais électricité";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifElec);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifElec * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifElec * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Elec;
            // The report line reads this label, so keep it in step with ValeurCol1.
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifElec;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifElec;
            // Needs the contract's automatic pricing to be set, as in the other lines.
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // This must come after the grid line is fully filled, because every value is copied
            // from it.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            // Applied only strictly between 0 and 100. With the reduction set to 0 above, the net
            // total is rate times days.
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            // The VAT rate is a percentage: 40 net at 20 gives 8.
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the heating line. It is charged per rental day at TarifChauffage, and a matching
        /// grid line is queued for saving.
        /// </summary>
        protected LigneRapport CreateLigneChauffage(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            decimal m_NbNuitee = m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Frais chauffage)
            tmpLineGill.ValeurCol1 = "Frais de chauffage";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifChauffage);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifChauffage * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifChauffage * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Chauffage;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifChauffage;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifChauffage;
            // Same contract-wide VAT rate as the other charge lines.
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            // At 5 per day for 6 days and a 10% rate, the net total is 30 and the VAT is 3.
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the water line. It is charged per rental day at TarifEau, and a matching grid
        /// line is queued for saving.
        /// </summary>
        protected LigneRapport CreateLigneEau(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            decimal m_NbNuitee = m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Frais Eau)
            tmpLineGill.ValeurCol1 = "Frais Eau";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifEau);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifEau * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifEau * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Eau;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifEau;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifEau;
            // Same contract-wide VAT rate as the other charge lines.
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the gas line. It is charged per rental day at TarifGaz, and a matching grid line
        /// is queued for saving.
        /// </summary>
        protected LigneRapport CreateLigneGaz(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            decimal m_NbNuitee = m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Frais gaz)
            tmpLineGill.ValeurCol1 = "Frais gaz";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifGaz);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifGaz * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifGaz * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Gaz;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifGaz;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifGaz;
            // Same contract-wide VAT rate as the other charge lines.
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the tourist tax line. It is charged per person and per day, so its quantity is
        /// persons times days rather than days alone.
        /// </summary>
        protected LigneRapport CreateLigneTaxeSejour(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // The person count is cast to decimal, so the product is computed in decimal. For
            // example, 3 persons for 4 days gives 12, and at 0.80 each the total is 9.60. With no
            // persons, the quantity and every total are 0, but the line is still queued.
            decimal m_NbNuitee = ((decimal)_t.NombrePersTaxeSejour) * m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Taxe de séjour)
            tmpLineGill.ValeurCol1 = "Taxe de séjour (" + _t.NombrePersTaxeSejour.ToString() + " pers.)";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifTaxeSejour);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifTaxeSejour * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifTaxeSejour * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_TaxeSejour;
            // Unlike ValeurCol1, this label also shows the day count, and it is the one copied to
            // the report line. With 3 persons and 4 days it reads "Taxe de séjour (3 pers. x 4 jrs
            // )".
            tmpLineGill.Libelle = "Taxe de séjour (" + _t.NombrePersTaxeSejour.ToString() + " pers. x " + m_NbJourLocationForTarificationBienImmo.ToString() + " jrs )";
            tmpLineGill.MontantUnitaire = _tarifBase.TarifTaxeSejour;
            tmpLineGill.Duree = m_NbNuitee;
            // The quantity is the product of persons and days, and MontantBaseForLigneContrat is
            // the rate per person per day. Their product gives the net total.
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifTaxeSejour;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the pets line. It is charged per animal and per day at TarifAnimal.
        /// </summary>
        protected LigneRapport CreateLigneAnimaux(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // For example, 2 animals for 5 days gives a quantity of 10, and at 3 each the total is
            // 30. With no animals, the totals are 0, but the line is still queued.
            decimal m_NbNuitee = ((decimal)_t.NombreAnimaux) * m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Animaux (?))
            tmpLineGill.ValeurCol1 = "Animaux (" + _t.NombreAnimaux.ToString() + ")";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifAnimal);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifAnimal * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifAnimal * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Animaux;
            // The pets label keeps the count only, with no days, and the report line copies it.
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _tarifBase.TarifAnimal;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifAnimal;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the extra-adults line. It is charged per extra adult and per day at
        /// TarifAdultSupp.
        /// </summary>
        protected LigneRapport CreateLigneAdultSupp(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // For example, 2 extra adults for 7 days gives a quantity of 14, and at 10 each the
            // total is 140.
            decimal m_NbNuitee = ((decimal)_t.NombreAdultSupp) * m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Adultes Supplémentaires (?))
            tmpLineGill.ValeurCol1 = "Adultes Supplémentaires (" + _t.NombreAdultSupp.ToString() + ")";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifAdultSupp);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifAdultSupp * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifAdultSupp * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_AdulteSupp;
            // This label adds the day count to the one in ValeurCol1. It is the label the report
            // line shows.
            tmpLineGill.Libelle = "Adultes Supplémentaires (" + _t.NombreAdultSupp.ToString() + " pers. x " + m_NbJourLocationForTarificationBienImmo.ToString() + " jrs)";
            tmpLineGill.MontantUnitaire = _tarifBase.TarifAdultSupp;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifAdultSupp;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the extra-children line. It is charged per extra child and per day at
        /// TarifEnfantSupp.
        /// </summary>
        protected LigneRapport CreateLigneEnfantSupp(Item _tmpItem, TarifsBaseItem _tarifBase, ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // For example, 3 extra children for 4 days gives a quantity of 12, and at 5 each the
            // total is 60.
            decimal m_NbNuitee = ((decimal)_t.NombreEnfantSupp) * m_NbJourLocationForTarificationBienImmo;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Enfants Supplémentaires (?))
            tmpLineGill.ValeurCol1 = "Enfants Supplémentaires (" + _t.NombreEnfantSupp.ToString() + ")";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifEnfantSupp);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifEnfantSupp * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_tarifBase.TarifEnfantSupp * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_EnfantSupp;
            // This label adds the day count to the one in ValeurCol1. It is the label the report
            // line shows.
            tmpLineGill.Libelle = "Enfants Supplémentaires (" + _t.NombreEnfantSupp.ToString() + " pers. x " + m_NbJourLocationForTarificationBienImmo.ToString() + " jrs)";
            tmpLineGill.MontantUnitaire = _tarifBase.TarifEnfantSupp;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _tarifBase.TarifEnfantSupp;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            tmpLineGill.IdItem = _tmpItem.IdItem;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the extra-vehicles line. The amount comes from the specific pricing rather than
        /// from item base rates, so no item is passed in.
        /// </summary>
        protected LigneRapport CreateLigneVehicule(ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // The quantity is fixed at 1, so MontantVehicule is charged once as the whole amount,
            // whatever the stay length. An amount of 45 gives 45 net.
            decimal m_NbNuitee = 1;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Véhicules supplémentaires)
            tmpLineGill.ValeurCol1 = "Supplément véhicules ";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _t.MontantVehicule);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _t.MontantVehicule * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_t.MontantVehicule * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Vehicule;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _t.MontantVehicule;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _t.MontantVehicule;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            // No item is passed in, so the grid line is tied to item 0.
            tmpLineGill.IdItem = 0;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the extra-leisure line. It is a flat amount taken from the specific pricing, with
        /// no item.
        /// </summary>
        protected LigneRapport CreateLigneLoisirSupp(ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // The quantity is fixed at 1, so the net total equals MontantLoisir.
            decimal m_NbNuitee = 1;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Loisirs supplémentaires)
            tmpLineGill.ValeurCol1 = "Supplément Loisirs ";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _t.MontantLoisir);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _t.MontantLoisir * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_t.MontantLoisir * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Loisir;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _t.MontantLoisir;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _t.MontantLoisir;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            // No item is passed in, so the grid line is tied to item 0.
            tmpLineGill.IdItem = 0;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }

        /// <summary>
        /// Builds the extra-phones line. It is a flat amount taken from the specific pricing, with
        /// no item.
        /// </summary>
        protected LigneRapport CreateLigneTelSupp(ContratLocation _contrat, TarificationSpecifImmo _t)
        {

            // The quantity is fixed at 1, so the net total equals MontantTel. With an amount of 12
            // and a rate of 20, the VAT is 2.40.
            decimal m_NbNuitee = 1;

            // On instancie dans la foulée pour créer les Lignes de grille dans la base de données (A faire avant de fermer le contrat !!)
            LigneGrille tmpLineGill = new LigneGrille();

            // LIBELLE (Téléphones supplémentaires)
            tmpLineGill.ValeurCol1 = "Supplément téléphones ";

            // NB NUITEES
            tmpLineGill.ValeurCol10 = String.Format("{0:0.00}", m_NbNuitee);

            // MONTANT NUITEE
            tmpLineGill.ValeurCol11 = String.Format("{0:0.00}", _t.MontantTel);

            // TOTAL HT
            tmpLineGill.ValeurCol12 = String.Format("{0:0.00}", _t.MontantTel * m_NbNuitee);

            // TOTAL TTC
            tmpLineGill.TotalLigne = Convert.ToString(_t.MontantTel * m_NbNuitee);

            // On instancie la ligne de grille
            tmpLineGill.TypeLigneGrille = (short)LigneGrilleTypeEnum.GrilleComplement_TarifSpecifique_Tel;
            tmpLineGill.Libelle = tmpLineGill.ValeurCol1;
            tmpLineGill.MontantUnitaire = _t.MontantTel;
            tmpLineGill.Duree = m_NbNuitee;
            tmpLineGill.QtyForLigneContrat = m_NbNuitee;
            tmpLineGill.MontantBaseForLigneContrat = _t.MontantTel;
            tmpLineGill.TauxTvaLigne = _contrat.Tarification_2018.TarificationLocationAuto.TauxTVA;
            tmpLineGill.PourcentageReduction = 0;
            // No item is passed in, so the grid line is tied to item 0.
            tmpLineGill.IdItem = 0;
            tmpLineGill.IdEvt = _contrat.Location.IdEvenement;
            tmpLineGill.IdFactEntete = 0;
            tmpLineGill.IdMasterEvt = _contrat.Location.IdMasterLocation;

            // On ajoute la ligne de grille à la liste de lignes de grille qui sera insérée en BDD par le manager.
            m_LstLigneGrilleForBdd.Add(tmpLineGill);

            // On instancie la ligne de facture pour l'avoir, inutile pour la facture
            LigneRapport tmpLineFact = new LigneRapport();
            // Copied from the grid line, so the grid line must be complete first.
            tmpLineFact.TypeLigneRapport = tmpLineGill.TypeLigneGrille;
            tmpLineFact.libelleLigne = tmpLineGill.Libelle;
            tmpLineFact.Quantite = tmpLineGill.QtyForLigneContrat;
            tmpLineFact.PourcentageRemise = tmpLineGill.PourcentageReduction;
            tmpLineFact.PrixUnitaireHT = tmpLineGill.MontantBaseForLigneContrat;
            tmpLineFact.TauxTVA = tmpLineGill.TauxTvaLigne;

            // On calcule
            tmpLineFact.TotalLigneHT = tmpLineGill.MontantBaseForLigneContrat * tmpLineFact.Quantite;
            if (tmpLineFact.PourcentageRemise > 0 && tmpLineFact.PourcentageRemise < 100)
            {
                tmpLineFact.TotalLigneHT = tmpLineFact.TotalLigneHT * (1 - (tmpLineFact.PourcentageRemise / 100));
            }
            tmpLineFact.TotalLigneTva = tmpLineFact.TotalLigneHT * tmpLineFact.TauxTVA / 100;

            return tmpLineFact;
        }
        #endregion Lignes de LignesGrilles/Lignes de Factures manuelles
    }
}
