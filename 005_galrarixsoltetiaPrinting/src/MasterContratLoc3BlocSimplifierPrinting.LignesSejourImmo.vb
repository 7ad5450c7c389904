' Builds the priced rows of a rental contract grid for a property stay: tourist tax, animals,
' extra adults, end-of-stay cleaning, and per-day supplies, services and utilities. Each function
' reads one rate from the TarifsBaseItem and multiplies it by a quantity. For the tax, animal and
' extra-adult rows that quantity is a head count from the TarificationSpecifImmo times the class
' field m_NbJourLocationForTarificationBienImmo; for cleaning it is one, and for the rest it is
' the day count alone. The result fills a new LigneGrille with both display strings and numeric
' values. Every row is appended to m_LstLigneGrilleForBdd before it is returned, so the day count
' must be set before any day-based row is built.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.Enums

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region "Content Bloc Ligne Grille"

#Region "Create Ligne Grille"

    ''' <summary>
    ''' Creates the tourist-tax row, with quantity equal to persons times billed days and a unit
    ''' price of TarifTaxeSejour. Every other function here repeats the same sequence of
    ''' assignments, so a change to the column layout or to the ids has to be made in each of them
    ''' to keep the rows consistent.
    ''' </summary>
    Protected Function CreateLigneTaxeSejour(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 2 persons over 7 days give qty 14, and at a rate of 1.50 the row totals 21.00.
        ' A head count of zero still produces a row with a quantity and total of 0.00, because
        ' nothing here skips it.
        Dim qty As Decimal = _t.NombrePersTaxeSejour * m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Taxe de séjour (" & _t.NombrePersTaxeSejour & " pers.)"
        ' Columns 10, 11 and 12 carry quantity, unit price and amount as text with two decimals,
        ' using the current culture's decimal separator; columns 2 to 9 are not set by this
        ' function.
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifTaxeSejour.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifTaxeSejour * qty).ToString("0.00")

        ' TotalLigne keeps the unrounded decimal product, while ValeurCol12 is its two-place
        ' rendering. A rate of 0.333 over 3 person-days prints 1.00 but totals 0.999, so a sum of
        ' TotalLigne values can differ from a sum of the printed amounts.
        lgCreated.TotalLigne = (_tarifBase.TarifTaxeSejour * qty)

        lgCreated.TypeLigneGrille = BlocItemType.TaxeSejour
        ' The stored label spells out both factors, for example Taxe de séjour (2 pers. x 7 jrs ),
        ' whereas ValeurCol1 shows only the head count.
        lgCreated.Libelle = "Taxe de séjour (" & _t.NombrePersTaxeSejour & " pers. x " & m_NbJourLocationForTarificationBienImmo & " jrs )"

        lgCreated.MontantUnitaire = _tarifBase.TarifTaxeSejour
        ' Duree receives the combined quantity, so for this row it holds person-days (14 in the
        ' example above), not the number of days.
        lgCreated.Duree = qty

        ' QtyForLigneContrat times MontantBaseForLigneContrat equals TotalLigne exactly, so the
        ' contract-line values and the printed grid give the same amount.
        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifTaxeSejour

        ' The VAT rate is read from the contract's overall pricing, so every row built here
        ' carries that same rate whatever the service.
        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        ' The reduction is fixed at zero, which matches TotalLigne having been computed with no
        ' discount.
        lgCreated.PourcentageReduction = 0

        ' The row is linked to the rented item, the rental event and its master rental through ids
        ' read from the arguments, while the invoice header id is left at zero.
        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        ' Because the row is appended here, the caller does not have to collect it. Calling the
        ' same function twice adds two rows at the same rate to m_LstLigneGrilleForBdd.
        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the pet row, charged at TarifAnimal per animal per billed day.
    ''' </summary>
    Protected Function CreateLigneAnimaux(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 2 animals over 5 days give qty 10, and at 3.00 per unit the amount is 30.00.
        Dim qty As Decimal = _t.NombreAnimaux * m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Animaux (" & _t.NombreAnimaux & ")"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifAnimal.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifAnimal * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifAnimal * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Animaux
        ' Unlike the tax and extra-adult rows, the stored label is only ValeurCol1. In the example
        ' above it reads Animaux (2) even though the quantity is 10 animal-days.
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifAnimal
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifAnimal

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the extra-adult row, priced at TarifAdultSupp per extra adult per billed day.
    ''' </summary>
    Protected Function CreateLigneAdultSupp(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 1 extra adult over 4 days gives qty 4, and at 12.50 the amount is 50.00.
        Dim qty As Decimal = _t.NombreAdultSupp * m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Adultes Supplémentaires (" & _t.NombreAdultSupp & ")"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifAdultSupp.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifAdultSupp * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifAdultSupp * qty)

        lgCreated.TypeLigneGrille = BlocItemType.AdulteSupplementaire
        ' The stored label states both factors, for example Adultes Supplémentaires (1 pers. x 4
        ' jrs), and Duree below again holds adult-days rather than days.
        lgCreated.Libelle = "Adultes Supplémentaires (" & _t.NombreAdultSupp & " pers. x " & m_NbJourLocationForTarificationBienImmo & " jrs)"

        lgCreated.MontantUnitaire = _tarifBase.TarifAdultSupp
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifAdultSupp

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the end-of-stay cleaning row, a one-off charge that depends on neither the stay
    ''' length nor the head counts.
    ''' </summary>
    Protected Function CreateLigneNettoyageFinSejour(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' The quantity is always one, so the amount equals TarifNettoyageFinSejour. A rate of 45
        ' prints 1.00, 45.00 and 45.00 whatever the length of the stay.
        Dim qty As Decimal = Decimal.One

        lgCreated.ValeurCol1 = "Nettoyage fin séjour"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifNettoyageFinSejour.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifNettoyageFinSejour * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifNettoyageFinSejour * qty)

        lgCreated.TypeLigneGrille = BlocItemType.NettoyageFinSejour
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifNettoyageFinSejour
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifNettoyageFinSejour

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the bed-linen row. This function and all the ones after it except none charge one
    ''' unit per billed day, with no head count involved.
    ''' </summary>
    Protected Function CreateLigneFournitureDrap(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 7 billed days at 2.00 give qty 7.00 and an amount of 14.00. With zero days the
        ' row is still built, with a 0.00 total.
        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Mise à dispositon draps"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifFournitureDrap.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifFournitureDrap * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifFournitureDrap * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FournitureDrap
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifFournitureDrap
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifFournitureDrap

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Shares TarifFemmeMenage and BlocItemType.FemmeMenage with CreateLigneFemmeMenage, and
    ''' only the printed label differs. Once saved, the two lines cannot be told apart by type
    ''' or rate, and building both charges that rate twice for the same days.
    ''' </summary>
    Protected Function CreateLigneMenageJournalier(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Ménage journalier"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifFemmeMenage.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifFemmeMenage * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifFemmeMenage * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FemmeMenage
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifFemmeMenage
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifFemmeMenage

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the household-linen row at TarifFournitureLinge per billed day; apart from its rate,
    ''' type and label it matches the bed-linen row.
    ''' </summary>
    Protected Function CreateLigneFournitureLinge(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 10 days at 1.20 give qty 10.00 and an amount of 12.00.
        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Mise à dispositon linge"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifFournitureLinge.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifFournitureLinge * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifFournitureLinge * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FournitureLinge
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifFournitureLinge
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifFournitureLinge

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the tableware row at TarifFournitureVaisselle per billed day. Its
    ''' FournitureVaisselle type tells it apart from the other supply rows once stored.
    ''' </summary>
    Protected Function CreateLigneFournitureVaisselle(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Mise à dispositon vaisselle"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifFournitureVaisselle.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifFournitureVaisselle * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifFournitureVaisselle * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FournitureVaisselle
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifFournitureVaisselle
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifFournitureVaisselle

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the computer row, typed FournitureOrdi, with TarifOrdinateur charged once per billed
    ''' day.
    ''' </summary>
    Protected Function CreateLigneFournitureOrdinateur(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Mise à dispositon ordinateur"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifOrdinateur.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifOrdinateur * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifOrdinateur * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FournitureOrdi
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifOrdinateur
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifOrdinateur

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the housework row at TarifFemmeMenage per billed day, typed FemmeMenage.
    ''' </summary>
    Protected Function CreateLigneFemmeMenage(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 3 days at 25.00 give qty 3.00 and an amount of 75.00.
        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Tâches ménagères"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifFemmeMenage.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifFemmeMenage * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifFemmeMenage * qty)

        lgCreated.TypeLigneGrille = BlocItemType.FemmeMenage
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifFemmeMenage
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifFemmeMenage

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the internet-access row at TarifInternet per billed day. A rate of zero still yields
    ''' a row showing 0.00.
    ''' </summary>
    Protected Function CreateLigneInternet(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Mise à disposition Internet"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifInternet.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifInternet * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifInternet * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Internet
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifInternet
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifInternet

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the Wi-Fi row. It has its own rate, TarifWifi, and its own type, Wifi, so if the
    ''' internet row is also built, each carries an independent amount.
    ''' </summary>
    Protected Function CreateLigneWifi(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Accès Wifi"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifWifi.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifWifi * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifWifi * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Wifi
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifWifi
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifWifi

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the electricity row as a flat daily charge at TarifElec, not a metered amount. For
    ''' example, 6 days at 4.00 give 24.00.
    ''' </summary>
    Protected Function CreateLigneElec(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Frais électricité"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifElec.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifElec * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifElec * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Elec
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifElec
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifElec

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the heating row, charged at TarifChauffage per billed day like the other utility
    ''' rows.
    ''' </summary>
    Protected Function CreateLigneChauffage(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        ' Example: 14 days at 3.50 give qty 14.00 and an amount of 49.00.
        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Frais de chauffage"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifChauffage.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifChauffage * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifChauffage * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Chauffage
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifChauffage
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifChauffage

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the water row at TarifEau per billed day. The rate is printed in column 11 and
    ''' copied to both MontantUnitaire and MontantBaseForLigneContrat.
    ''' </summary>
    Protected Function CreateLigneEau(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Frais Eau"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifEau.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifEau * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifEau * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Eau
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifEau
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifEau

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

    ''' <summary>
    ''' Creates the gas row at TarifGaz per billed day. For example, 5 days at 1.80 give qty 5.00
    ''' and an amount of 9.00.
    ''' </summary>
    Protected Function CreateLigneGaz(ByVal _tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim lgCreated As New LigneGrille

        Dim qty As Decimal = m_NbJourLocationForTarificationBienImmo

        lgCreated.ValeurCol1 = "Frais gaz"
        lgCreated.ValeurCol10 = qty.ToString("0.00")
        lgCreated.ValeurCol11 = _tarifBase.TarifGaz.ToString("0.00")
        lgCreated.ValeurCol12 = (_tarifBase.TarifGaz * qty).ToString("0.00")

        lgCreated.TotalLigne = (_tarifBase.TarifGaz * qty)

        lgCreated.TypeLigneGrille = BlocItemType.Gaz
        lgCreated.Libelle = String.Format("{0}", lgCreated.ValeurCol1)

        lgCreated.MontantUnitaire = _tarifBase.TarifGaz
        lgCreated.Duree = qty

        lgCreated.QtyForLigneContrat = qty
        lgCreated.MontantBaseForLigneContrat = _tarifBase.TarifGaz

        lgCreated.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA

        lgCreated.PourcentageReduction = 0

        lgCreated.IdItem = _tmpItem.IdItem
        lgCreated.IdEvt = _contrat.Location.IdEvenement
        lgCreated.IdFactEntete = 0
        lgCreated.IdMasterEvt = _contrat.Location.IdMasterLocation

        ' As with each row above, the row is stored in m_LstLigneGrilleForBdd in call order, so
        ' the list follows the order in which the caller builds the rows.
        m_LstLigneGrilleForBdd.Add(lgCreated)

        Return lgCreated
    End Function

#End Region 'Create Ligne Grille

#End Region 'Content Bloc Ligne Grille

End Class
