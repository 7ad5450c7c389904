Imports System.Globalization
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Data
Imports galrarix.soltetia.Printing
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The jobs of the Invoicing menu through the screens the menu opens: each list adds,
''' edits and deletes through its own edit screen over the test database, as a user does it.
''' Amounts are typed as a French user types them.
''' </summary>
Public Class InvoicingJobsTests
    Implements IClassFixture(Of TestDatabase), IDisposable

    ''' <summary>
    ''' The field initializer runs before the constructor body, so it captures the culture that was
    ''' current before the switch to fr-FR.
    ''' </summary>
    Private ReadOnly m_Culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New(fixture As TestDatabase)
        ' Under fr-FR, amounts typed with a comma, such as "150,5", are read as decimals.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit creates and disposes one instance per test, so the original culture is restored
        ' after each test, including the test that switches to en-US.
        Threading.Thread.CurrentThread.CurrentCulture = m_Culture
    End Sub

    <Fact>
    Public Sub CautionIsAddedEditedAndDeletedFromItsList()
        Dim liste As New CtrlCautions With {.TitreFormulaire = "Gestion des cautions ..."}
        ' Cycle receives the list control, its Show method, the name of its type combo, and a
        ' reader for the rows stored by the service.
        Cycle(Of CtrlCaution)(liste, AddressOf liste.ShowCautions, "CboTypeCaution1", Function() ServiceFactory.CreateServiceCaution().GetCautionList())
    End Sub

    <Fact>
    Public Sub EarnestMoneyIsAddedEditedAndDeletedFromItsList()
        Dim liste As New CtrlArrhess With {.TitreFormulaire = "Gestion des arrhes ..."}
        Cycle(Of CtrlArrhes)(liste, AddressOf liste.ShowArrhess, "CboTypeArrhes1", Function() ServiceFactory.CreateServiceArrhes().GetArrhesList())
    End Sub

    <Fact>
    Public Sub SecurityDepositIsAddedEditedAndDeletedFromItsList()
        Dim liste As New CtrlDepotGaranties With {.TitreFormulaire = "Gestion des dépôts de garantie ..."}
        Cycle(Of CtrlDepotGarantie)(liste, AddressOf liste.ShowDepotGaranties, "CboTypeDepotGarantie1", Function() ServiceFactory.CreateServiceDepotGarantie().GetDepotGarantieList())
    End Sub

    <Fact>
    Public Sub DownPaymentIsAddedEditedAndDeletedFromItsList()
        Dim liste As New CtrlAcomptes With {.TitreFormulaire = "Gestion des acomptes ..."}
        Cycle(Of CtrlAcompte)(liste, AddressOf liste.ShowAcomptes, "CboTypeAcompte1", Function() ServiceFactory.CreateServiceAcompte().GetAcompteList())
    End Sub

    <Fact>
    Public Sub CautionAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlCautions()
        ' The last three arguments are the table, its key column, and the property that holds a
        ' row's id in the list.
        AjoutMontantPendantCeluiDUnAutre(Of CtrlCaution)(liste, AddressOf liste.ShowCautions, "CboTypeCaution1", "caution", "ID_CAUTION", "IdCaution")
    End Sub

    <Fact>
    Public Sub EarnestMoneyAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlArrhess()
        AjoutMontantPendantCeluiDUnAutre(Of CtrlArrhes)(liste, AddressOf liste.ShowArrhess, "CboTypeArrhes1", "arrhes", "ID_ARRHES", "IdArrhes")
    End Sub

    <Fact>
    Public Sub SecurityDepositAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlDepotGaranties()
        AjoutMontantPendantCeluiDUnAutre(Of CtrlDepotGarantie)(liste, AddressOf liste.ShowDepotGaranties, "CboTypeDepotGarantie1", "depot_garantie", "ID_DEPOT_GARANTIE", "IdDepotGarantie")
    End Sub

    <Fact>
    Public Sub DownPaymentAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlAcomptes()
        AjoutMontantPendantCeluiDUnAutre(Of CtrlAcompte)(liste, AddressOf liste.ShowAcomptes, "CboTypeAcompte1", "acompte", "ID_ACOMPTE", "IdAcompte")
    End Sub

    <Fact>
    Public Sub NonBillablePeriodIsAddedEditedAndDeletedFromItsList()
        Dim nacelle As New Item() With {.Libelle = "Nacelle 12 m", .IdItemGroup = 1, .StockQty = 1}
        ' The item is inserted first so that the edit screen's combo can select it.
        ItemData.Insert(nacelle)
        Dim liste As New CtrlPeriodeNonFacturables With {.AppContext = New ParametrageGeneral()}
        liste.Performload()
        liste.ShowPeriodeNonFacturables()
        ' Adding must open exactly one window, FrmContainer, which Valider fills and confirms with
        ' OK.
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlPeriodeNonFacturable)(
            Sub(c)
                Membre(c, "CboItems1").SelectItemById(nacelle.IdItem)
                Texte(c, "txtRemarque", "Panne")
            End Sub)))
        Dim svc = ServiceFactory.CreateServicePeriodeNonFacturable()
        Dim lue = Assert.Single(svc.GetPeriodeNonFacturableList(New PeriodeNonFacturableFiltre()))
        ' The start date and end date were never typed, yet they must be stored as today and
        ' tomorrow; CObj boxes the values so the Object arrays can be compared.
        Assert.Equal({nacelle.IdItem, Date.Today, Date.Today.AddDays(1)}, {CObj(lue.IdItem), lue.DateDebutArretFacturation, lue.DateFinArretFacturation})
        liste.ShowPeriodeNonFacturables()
        ' Modifier opens the screen on the first row, and only the remark is changed.
        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of CtrlPeriodeNonFacturable)(Sub(c) Texte(c, "txtRemarque", "Réparée")))
        liste.ShowPeriodeNonFacturables()
        Assert.Equal("Réparée", CStr(Lignes(liste)(0).Remarque))
        Assert.Equal("Réparée", svc.GetPeriodeNonFacturableList(New PeriodeNonFacturableFiltre())(0).Remarque)
        ' The deletion confirmation is answered yes.
        Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
        liste.ShowPeriodeNonFacturables()
        Assert.Empty(Lignes(liste))
        Assert.Empty(svc.GetPeriodeNonFacturableList(New PeriodeNonFacturableFiltre()))
    End Sub

    <Fact>
    Public Sub ManualInvoiceLineIsAddedEditedAndDeletedForItsRental()
        Dim idEvt As Integer = LocationData.Insert(New Location() With {.Libelle = "Chantier Part-Dieu", .IdTypeEvenement = 1,
            .DateDebut = New Date(2026, 3, 2, 8, 0, 0), .DateFin = New Date(2026, 3, 5, 8, 0, 0)})
        Dim liste As New CtrlLignesComplementFacture With {.TitreFormulaire = "Gestion lignes factures manuelles ..."}
        ' The rental's id is typed into the list's event number box before adding, so that the new
        ' line belongs to that rental.
        Texte(liste, "txtNumEvt", CStr(idEvt))
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlLigneComplementFacture)(
            Sub(c)
                Texte(c, "txtLibelle", "Nettoyage")
                Texte(c, "txtMontant", "12,5")
                Texte(c, "txtQty", "3")
            End Sub)))
        Dim svc = ServiceFactory.CreateServiceLigneComplementFacture()
        Dim lue = Assert.Single(svc.GetLigneComplementFactureListByIdEvt(idEvt))
        ' TotalHT must be 12.5 × 3 = 37.5, and the amount typed as "12,5" must be read as 12.5
        ' under fr-FR.
        Assert.Equal({"Nettoyage", 12.5D, 3D, 37.5D}, {CObj(lue.Libelle), lue.MontantUnitaireHT, lue.Qty, lue.TotalHT})
        liste.ShowLigneComplementFactures()
        ' FormattedValue is the text that the grid shows for the line's type column.
        Assert.Equal("Saisie manuelle", DirectCast(Membre(liste, "DataGridView1"), DataGridView).Rows(0).Cells("colTypeLigne").FormattedValue)
        ' Only the quantity changes, from 3 to 4, so the total becomes 12.5 × 4 = 50 in the list
        ' and in the database.
        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of CtrlLigneComplementFacture)(Sub(c) Texte(c, "txtQty", "4")))
        liste.ShowLigneComplementFactures()
        Assert.Equal(50D, CDec(Lignes(liste)(0).TotalHT))
        Assert.Equal(50D, svc.GetLigneComplementFactureListByIdEvt(idEvt)(0).TotalHT)
        Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
        liste.ShowLigneComplementFactures()
        Assert.Empty(Lignes(liste))
        Assert.Empty(svc.GetLigneComplementFactureListByIdEvt(idEvt))
    End Sub

    <Fact>
    Public Sub DeliveryPricingModelIsAddedEditedAndDeletedFromItsList()
        Dim liste As New CtrlModeleTarifications(SourceModeleTarificationEnum.Livraison) With {.AppContext = New ParametrageGeneral()}
        liste.ShowModeleTarificationsBySourceModele()
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlModeleTarificationLivraison)(
            Sub(c)
                Texte(c, "txtLibelle", "Livraison Lyon")
                Dim t = Membre(c, "CtrlTarificationLivraison1")
                ' The calculated-total choice is ticked before the base rate, the price per
                ' kilometre and the distance are typed.
                Membre(t, "btRadioTotalCalculer").Checked = True
                Texte(t, "txtTarifBase", "50")
                Texte(t, "txtPrixKm", "1,2")
                Texte(t, "txtDistance", "30")
            End Sub)))
        Dim svc = ServiceFactory.CreateServiceModeleTarification()
        Dim lue = Assert.Single(svc.GetModeleTarificationListBySourceModele(SourceModeleTarificationEnum.Livraison))
        ' The typed values must be stored as typed: 50, 1.2 from "1,2", and 30.
        Assert.Equal({"Livraison Lyon", 50D, 1.2D, 30D}, {CObj(lue.Libelle), lue.MontantBaseHT, lue.PrixKM, lue.Distance})
        liste.ShowModeleTarificationsBySourceModele()
        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of CtrlModeleTarificationLivraison)(Sub(c) Texte(c, "txtLibelle", "Livraison Rhône")))
        liste.ShowModeleTarificationsBySourceModele()
        Assert.Equal("Livraison Rhône", CStr(Lignes(liste)(0).Libelle))
        ' Only the label was edited, so the distance must still be 30.
        Assert.Equal(30D, CDec(Lignes(liste)(0).Distance))
        Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
        liste.ShowModeleTarificationsBySourceModele()
        Assert.Empty(Lignes(liste))
        Assert.Empty(svc.GetModeleTarificationListBySourceModele(SourceModeleTarificationEnum.Livraison))
    End Sub

    <Fact>
    Public Sub RentalPricingModelWithALongTermLeaseIsSavedWithoutABaseRate()
        ' The long-term lease disables the base rate box and stores no base rate. Empty tariff
        ' labels keep the shared ones that ToolsJobsTests reads at the same time.
        Dim contexte As New ParametrageGeneral() With {.LibelleTarif1 = "", .LibelleTarif2 = "", .LibelleTarif3 = ""}
        ' The list works on rental pricing models, with the empty tariff labels passed in through
        ' its context.
        Dim liste As New CtrlModeleTarifications(SourceModeleTarificationEnum.Location) With {.AppContext = contexte}
        liste.ShowModeleTarificationsBySourceModele()
        Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlModeleTarificationLocation)(
            Sub(c)
                Texte(c, "txtLibelle", "LLD")
                ' The single base rate option and the long-term total are both chosen, and no base
                ' rate is typed.
                Membre(Membre(c, "CtrlTarificationLocation1"), "RadioTarifBaseUnique").Checked = True
                Membre(Membre(c, "CtrlTarificationLocation1"), "RadioTotalLLD").Checked = True
            End Sub))
        Dim svc = ServiceFactory.CreateServiceModeleTarification()
        Dim lue = Assert.Single(svc.GetModeleTarificationListBySourceModele(SourceModeleTarificationEnum.Location))
        ' The model is deleted before the assertion, so the row is removed even if the check
        ' fails.
        svc.DeleteModeleTarification(lue)
        ' The stored TypeTotal is expected to be 4.
        Assert.Equal(4, CInt(lue.TypeTotal))
    End Sub

    <Fact>
    Public Sub AccountingEntryIsAddedEditedAndDeletedFromItsList()
        ' The journal's id is kept so that the edit screen's combo can select it.
        Dim ventes = Facture2018Data.InsertJournalComptable(New JournalComptable() With {.Libelle = "Ventes", .CodeJournal = "VE"})
        Dim liste As New CtrlEcritureComptables With {.AppContext = New ParametrageGeneral()}
        liste.Performload()
        ' The list is filtered on piece F-0900 before it is shown.
        Texte(liste, "txtNumFacture", "F-0900")
        liste.ShowEcritureComptables()
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlEcritureComptable)(
            Sub(c)
                Membre(c, "CboJournalComptable1").SelectJournalComptableById(ventes)
                Texte(c, "txtLibelle", "Facture F-0900")
                Texte(c, "txtNumEcriture", "1")
                Texte(c, "txtRefPiece", "F-0900")
                Texte(c, "txtCodeComptable", "411000")
                Texte(c, "txtDebit", "120")
            End Sub)))
        Dim svc = ServiceFactory.CreateServiceFacture2018()
        Dim lue = Assert.Single(Ecritures())
        ' The journal code is stored as VE from the selected journal, with a debit of 120 and a
        ' credit of 0.
        Assert.Equal({"Facture F-0900", "VE", 120D, 0D}, {CObj(lue.LibelleOperation), lue.CodeJournal, lue.Debit, lue.Credit})
        liste.ShowEcritureComptables()
        ' Only a credit of 20 is typed on the edit screen.
        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of CtrlEcritureComptable)(Sub(c) Texte(c, "txtCredit", "20")))
        liste.ShowEcritureComptables()
        Assert.Equal(20D, CDec(Lignes(liste)(0).Credit))
        Assert.Equal(20D, Ecritures()(0).Credit)
        ' PerformClick has no effect on a button that is not displayed, so the list is placed on a
        ' form that is shown first.
        Using hote As New Form()
            hote.Controls.Add(liste)
            hote.Show()
            ' The export report window shows the entries of the searched piece.
            DirectCast(Membre(liste, "btnExportViewer"), Button).PerformClick()
            Assert.Contains("F-0900", CellulesDuRapport())
            Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
            liste.ShowEcritureComptables()
            Assert.Empty(Lignes(liste))
        End Using
        ' Once the host form is disposed, no entry with reference F-0900 may remain.
        Assert.Empty(Ecritures())
    End Sub

    Private Shared Function Ecritures() As List(Of EcritureComptable)
        ' The whole entry list is filtered on reference F-0900, so the test sees only its own
        ' entries.
        Return ServiceFactory.CreateServiceFacture2018().GetEcritureComptableList().Where(Function(e) e.ReferencePiece = "F-0900").ToList()
    End Function

    <Fact>
    Public Sub AccountingEntryAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlEcritureComptables With {.AppContext = New ParametrageGeneral()}
        liste.Performload()
        Texte(liste, "txtNumFacture", "F-0920")
        liste.ShowEcritureComptables()
        AjoutPendantCeluiDUnAutre("fact2018_ecriture", "ID",
            Function()
                Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlEcritureComptable)(
                    Sub(c)
                        Texte(c, "txtLibelle", "Facture F-0920")
                        Texte(c, "txtNumEcriture", "4")
                        Texte(c, "txtRefPiece", "F-0920")
                        Texte(c, "txtCodeComptable", "411000")
                        Texte(c, "txtDebit", "80")
                    End Sub))
                ' The id of the new entry is taken from the last row of the list after the add.
                Return CInt(Lignes(liste).Cast(Of Object)().Last().Id)
            End Function)
    End Sub

    <Fact>
    Public Sub InvoiceListShowsItsTypeFiltersExportsAndDeletes()
        Dim helper As New Facture2018Helper() With {.AppContext = New ParametrageGeneral()}
        ' Three documents are saved through the helper: two invoices and one quote, each with a
        ' single line.
        For Each doc In {("F-0100", FactureTypeEnum.Facture), ("F-0101", FactureTypeEnum.Facture), ("D-0001", FactureTypeEnum.Devis)}
            helper.SaveFacture(New Facture2018() With {
                .FactEntete = New FactEntete2018() With {.NumFacture = doc.Item1, .TypeFacture = doc.Item2, .Statut = 1, .DateCreation = Date.Today, .DateEcheance = Date.Today, .MontantFacture = 120D},
                .FactPied = New FactPied2018() With {.TotalTTC = 120D, .NetAPayer = 120D},
                .FactLignes = New FactLigne2018List() From {New FactLigne2018() With {.LibelleLigne = "Location nacelle", .MontantUnitaire = 100D, .Quantite = 1D, .TauxTva = 20D}}})
        Next
        ' As Facturation > Factures opens it (MDIPrincipal.Menus.vb GereFarcturesDepuisMDI).
        Dim liste As New CtrlFactures With {.TypeFacture = FactureTypeEnum.Facture, .AppContext = New ParametrageGeneral()}
        ' Performload runs before the title is set and before the invoices are shown.
        liste.Performload()
        liste.TitreFormulaire = "Gestion des Factures ..."
        liste.ShowFactEntetes()
        Dim numeros = Lignes(liste).Cast(Of FactEntete2018)().Select(Function(f) f.NumFacture).ToList()
        Assert.Contains("F-0100", numeros)
        Assert.Contains("F-0101", numeros)
        ' A list typed Facture must show both invoices and must leave out the quote.
        Assert.DoesNotContain("D-0001", numeros)

        Using hote As New Form()
            hote.Controls.Add(liste)
            hote.Show()
            Texte(liste, "txtNumFacture", "F-0101")
            ' The search must narrow the grid to invoice F-0101 alone.
            DirectCast(Membre(liste, "btnChercher"), Button).PerformClick()
            Assert.Equal("F-0101", Assert.Single(Lignes(liste).Cast(Of FactEntete2018)()).NumFacture)

            ' The export opens the report window on the searched invoices.
            DirectCast(Membre(liste, "btnExportViewer"), Button).PerformClick()
            Dim cellules = CellulesDuRapport()
            Assert.Contains("F-0101", cellules)
            ' The report must show only the invoices found by the search.
            Assert.DoesNotContain("F-0100", cellules)

            Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
            ' The list must be empty right after the delete, without any Show call in between.
            Assert.Empty(Lignes(liste))
        End Using
        numeros = ServiceFactory.CreateServiceFacture2018().GetFactEntete2018List().Select(Function(f) f.NumFacture).ToList()
        ' Only F-0101 must be gone from the database, while the quote and F-0100 stay.
        Assert.Equal({True, True, False}, {numeros.Contains("D-0001"), numeros.Contains("F-0100"), numeros.Contains("F-0101")})
    End Sub

    <Fact>
    Public Sub CancellingAPostedCreditNoteFromTheListGeneratesTheReversingInvoice()
        ' A credit note is inserted directly with status 13, together with its footer.
        Dim idAvoir = Facture2018Data.InsertFactEntete(New FactEntete2018() With {.NumFacture = "AV-0300", .TypeFacture = FactureTypeEnum.Avoir, .Statut = 13,
            .DateCreation = Date.Today, .DateEcheance = Date.Today, .MontantFacture = 60D, .NetAPayer = 60D})
        Facture2018Data.InsertFactPied(New FactPied2018() With {.IdFactEntete = idAvoir, .TotalHT = 50D, .TotalTTC = 60D, .NetAPayer = 60D})
        Dim liste As New CtrlFactures With {.TypeFacture = FactureTypeEnum.Avoir, .AppContext = New ParametrageGeneral()}
        liste.Performload()
        ' Delete, then yes to "Voulez-vous générer automatiquement une facture pour annuler cet avoir ?".
        Fenetres.Suivre(Sub() liste.Supprimer(Entete(idAvoir)), oui:=True)
        ' The credit note is not removed: it must stay a credit note with status 14.
        Assert.Equal({14S, CShort(FactureTypeEnum.Avoir)}, {Entete(idAvoir).Statut, Entete(idAvoir).TypeFacture})
        ' Exactly one header with status 10 or 15 must exist, and it must be an invoice with
        ' status 10.
        Dim annulation = Assert.Single(ServiceFactory.CreateServiceFacture2018().GetFactEntete2018List().Where(Function(f) f.Statut = 10 OrElse f.Statut = 15))
        Assert.Equal({10S, CShort(FactureTypeEnum.Facture)}, {annulation.Statut, annulation.TypeFacture})
    End Sub

    Private Shared Function Entete(id As Integer) As FactEntete2018
        ' The full header list is read and the first match is taken; First throws when no header
        ' has that id.
        Return ServiceFactory.CreateServiceFacture2018().GetFactEntete2018List().First(Function(f) f.Id = id)
    End Function

    ''' <summary>An invoice of 120 TTC (100 HT), nothing paid yet; returns its id.</summary>
    Private Shared Function FactureARegler(numero As String) As Integer
        ' The header starts with 120 still to pay.
        Dim idEntete = Facture2018Data.InsertFactEntete(New FactEntete2018() With {.NumFacture = numero, .TypeFacture = FactureTypeEnum.Facture, .Statut = 1,
            .DateCreation = Date.Today, .DateEcheance = Date.Today, .MontantFacture = 120D, .RestantARegler = 120D, .NetAPayer = 120D})
        ' The footer gives 100 excluding tax and 120 including tax.
        Facture2018Data.InsertFactPied(New FactPied2018() With {.IdFactEntete = idEntete, .TotalHT = 100D, .TotalTTC = 120D, .NetAPayer = 120D})
        Return idEntete
    End Function

    ''' <summary>The payment form: a down payment of 50 on the invoice, then OK.</summary>
    Private Shared Function AcompteDe50(idEntete As Integer) As Action(Of Form)
        Return Valider(Of CtrlReglement)(
            Sub(c)
                ' The invoice is selected in the payment form's combo, and a label and an amount
                ' of 50 are typed.
                Membre(c, "CboFactEntete1").SelectFactEntete2018ById(idEntete)
                Texte(c, "txtLibelle", "Acompte")
                Texte(c, "txtMontant", "50")
            End Sub)
    End Function

    <Fact>
    Public Sub PaymentIsAddedEditedAndDeletedAndTheInvoiceBalanceFollows()
        Dim svc = ServiceFactory.CreateServiceFacture2018()
        Dim idEntete = FactureARegler("F-0200")
        ' The payment is posted on the bank account and journal of its mode.
        Dim compte = Facture2018Data.InsertCompteComptable(New CompteComptable() With {.CodeComptable = "51200000", .Libelle = "Banque"})
        Dim journal = Facture2018Data.InsertJournalComptable(New JournalComptable() With {.Libelle = "Banque", .CodeJournal = "BQ"})
        ' The payment mode links the account and the journal created above.
        Facture2018Data.InsertModeReglement(New ModeReglement() With {.Libelle = "Chèque", .LibelleCourt = "CHQ", .IdCompteComptable = compte, .IdJournalComptable = journal})
        Dim liste As New CtrlReglements With {.TitreFormulaire = "Gestion des Règlements ...", .AppContext = New ParametrageGeneral()}
        liste.ShowReglements()
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, AcompteDe50(idEntete)))
        Assert.Equal(50D, Assert.Single(svc.GetReglementList()).Montant)
        ' 120 due minus a payment of 50 leaves 70 on the invoice.
        Assert.Equal(70D, Entete(idEntete).RestantARegler)
        liste.ShowReglements()
        ' Raising the payment to 120 must leave 0 still to pay.
        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of CtrlReglement)(Sub(c) Texte(c, "txtMontant", "120")))
        liste.ShowReglements()
        Assert.Equal(120D, CDec(Lignes(liste)(0).Montant))
        Assert.Equal(0D, Entete(idEntete).RestantARegler)
        Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)
        liste.ShowReglements()
        Assert.Empty(Lignes(liste))
        Assert.Empty(svc.GetReglementList())
        ' Deleting the payment must bring the amount still to pay back to 120.
        Assert.Equal(120D, Entete(idEntete).RestantARegler)
    End Sub

    <Fact>
    Public Sub PaymentAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim idEntete = FactureARegler("F-0220")
        Dim liste As New CtrlReglements With {.AppContext = New ParametrageGeneral()}
        liste.ShowReglements()
        AjoutPendantCeluiDUnAutre("fact2018_reglement", "ID_REGLEMENT",
            Function()
                Fenetres.Suivre(AddressOf liste.Ajouter, AcompteDe50(idEntete))
                ' The new payment's id is read from the last row of the list.
                Return CInt(Lignes(liste).Cast(Of Object)().Last().IdReglement)
            End Function)
    End Sub

    <Fact>
    Public Sub PaymentAddedFromTheInvoiceListWhileAnotherUserAddsOneIsPostedUnderItsOwnId()
        Dim idEntete = FactureARegler("F-0230")
        Dim liste As New CtrlFactures With {.TypeFacture = FactureTypeEnum.Facture, .AppContext = New ParametrageGeneral()}
        liste.Performload()
        Dim svc = ServiceFactory.CreateServiceFacture2018()
        ' Builds a deferred query: each call reads again the entries that reference F-0230.
        Dim comptabilise = Function() svc.GetEcritureComptableList().Where(Function(e) e.ReferencePiece = "F-0230").ToList()
        Try
            AjoutPendantCeluiDUnAutre("fact2018_reglement", "ID_REGLEMENT",
                Function()
                    ' The payment is added from the invoice list on that invoice's header, and the
                    ' payment form is answered with a payment of 50.
                    Fenetres.Suivre(Sub() liste.AddReglement(Entete(idEntete)), AcompteDe50(idEntete))
                    ' The payment id its accounting entries were posted under (the entry list does
                    ' not read it back).
                    Using c As New MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base)
                        c.Open()
                        ' ExecuteScalar returns the first of the distinct payment ids found on the
                        ' F-0230 entries.
                        Return CInt(New MySqlCommand("SELECT DISTINCT ID_REGLEMENT FROM fact2018_ecriture WHERE REF_PIECE = 'F-0230'", c).ExecuteScalar())
                    End Using
                End Function)
        Finally
            ' The entries posted for F-0230 are deleted even if the scenario failed.
            For Each e In comptabilise()
                svc.DeleteEcritureComptableById(e.Id)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' What the menu's list screens of cautions, earnest money, deposits and down payments offer:
    ''' add an amount of a type, reopen, edit it, reopen, delete it; each step read back from the
    ''' database.
    ''' </summary>
    Private Shared Sub Cycle(Of T As Control)(liste As Object, montrer As Action, cboType As String, lire As Func(Of IList))
        ' The list loads its rows first; liste is typed Object, so Ajouter, Modifier and Supprimer
        ' are resolved at run time.
        montrer()
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(Sub() liste.Ajouter(), Valider(Of T)(
            Sub(c)
                Texte(c, "txtMontant", "150,5")
                ' The type combo is reached through late binding, and each of the four screens
                ' offers SelectCautionTypeById.
                Membre(c, cboType).SelectCautionTypeById(1)
                Texte(c, "txtRemarque", "Chèque")
            End Sub)))
        ' Assert.Single needs the table to be empty before the add.
        Dim lue = Assert.Single(lire())
        Assert.Equal(150.5D, CDec(lue.Montant))
        Assert.Equal("Chèque", CStr(lue.Remarque))
        montrer()
        ' After reloading, the list must show the new row.
        Assert.Equal(1, Lignes(liste).Count)

        Fenetres.Suivre(Sub() liste.Modifier(Lignes(liste)(0)), Valider(Of T)(Sub(c) Texte(c, "txtMontant", "200")))
        montrer()
        Assert.Equal(200D, CDec(Lignes(liste)(0).Montant))
        Assert.Equal(200D, CDec(lire()(0).Montant))

        ' With the confirmation answered yes, the only message shown must be the confirmation of
        ' the deletion.
        Assert.StartsWith("Confirmez-vous la suppression de ", Assert.Single(Fenetres.Suivre(Sub() liste.Supprimer(Lignes(liste)(0)), oui:=True)))
        montrer()
        Assert.Empty(Lignes(liste))
        Assert.Empty(lire())
    End Sub

    ''' <summary>
    ''' One of those amount list screens adds an amount of a type while another user adds a row to
    ''' its table (AjoutPendantCeluiDUnAutre); idPropriete names the id of the list's rows.
    ''' </summary>
    Private Shared Sub AjoutMontantPendantCeluiDUnAutre(Of T As Control)(liste As Object, montrer As Action, cboType As String, table As String, cle As String, idPropriete As String)
        montrer()
        AjoutPendantCeluiDUnAutre(table, cle,
            Function()
                Fenetres.Suivre(Sub() liste.Ajouter(), Valider(Of T)(
                    Sub(c)
                        Texte(c, "txtMontant", "80")
                        Membre(c, cboType).SelectCautionTypeById(1)
                    End Sub))
                ' CallByName reads the property named by idPropriete from the last row of the
                ' list.
                Return CInt(CallByName(Lignes(liste).Cast(Of Object)().Last(), idPropriete, CallType.Get))
            End Function)
    End Sub

    ''' <summary>
    ''' A list screen adds a row while another user adds one to the same table: the other user's
    ''' open transaction has read the whole table for update, so the screen's insert takes its id
    ''' and waits; the other user then inserts and commits, and the screen goes on. The id the
    ''' screen gives its new row must be its own, not the other user's. The rows of both are then
    ''' deleted.
    ''' </summary>
    Friend Shared Sub AjoutPendantCeluiDUnAutre(table As String, cle As String, ajouter As Func(Of Integer))
        ' The AUTO_INCREMENT value in information_schema is the next id the table will give; the
        ' table name is put into the SQL text.
        Dim prochainId = "SELECT AUTO_INCREMENT FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = '" & table & "'"
        ' autre holds the other user's transaction, and veille watches the counter and deletes the
        ' rows outside that transaction.
        Using autre As New MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base & ";"),
              veille As New MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base & ";")
            autre.Open()
            veille.Open()
            ' The counter value before anything is inserted, used both as the signal and as the
            ' lower bound of the cleanup.
            Dim premier = CLng(New MySqlCommand(prochainId, veille).ExecuteScalar())
            Dim tx = autre.BeginTransaction()
            ' The reader is closed at once, but the FOR UPDATE locks stay held until tx.Commit.
            Call New MySqlCommand("SELECT * FROM `" & table & "` FOR UPDATE", autre, tx).ExecuteReader().Close()
            ' For example, if premier is 5, the screen's insert takes 5 and waits; the counter
            ' then reads 6, the loop stops, and the other user's row gets 6.
            Dim autreAjout = Task.Run(Function()
                                          ' The other user inserts once the screen's insert has taken its id.
                                          Dim limite = Date.Now.AddSeconds(30)
                                          ' The loop gives up after 30 seconds even if the counter
                                          ' never moves.
                                          While CLng(New MySqlCommand(prochainId, veille).ExecuteScalar()) = premier AndAlso Date.Now < limite
                                              Threading.Thread.Sleep(20)
                                          End While
                                          ' An insert with all default values is enough, and it
                                          ' goes through autre inside the same transaction.
                                          Dim cmd As New MySqlCommand("INSERT INTO `" & table & "` () VALUES ()", autre, tx)
                                          cmd.ExecuteNonQuery()
                                          tx.Commit()
                                          Return CInt(cmd.LastInsertedId)
                                      End Function)
            Try
                ' ajouter runs on the test thread and blocks on the locks until the other user
                ' commits.
                Dim idEcran = ajouter()
                Assert.True(autreAjout.Wait(30000))
                Assert.NotEqual(autreAjout.Result, idEcran)
            Finally
                ' The second wait makes sure the other user's task has finished with veille before
                ' veille is used to delete.
                autreAjout.Wait(30000)
                ' Every row whose key is at least premier is deleted, which covers both the
                ' screen's row and the other user's row.
                Call New MySqlCommand("DELETE FROM `" & table & "` WHERE `" & cle & "` >= " & premier, veille).ExecuteNonQuery()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' OK on an edit screen left empty: the screen shows its own message on the field, stays
    ''' open, and the list saves nothing.
    ''' </summary>
    <Fact>
    Public Sub EmptyRequiredFieldShowsTheScreensMessageAndSavesNothing()
        Dim cautions As New CtrlCautions()
        cautions.ShowCautions()
        ' With nothing typed, the caution screen must flag the amount as required.
        Assert.Equal("Le montant est obligatoire", Refuse(Of CtrlCaution)(AddressOf cautions.Ajouter, "txtMontant"))
        Assert.Empty(ServiceFactory.CreateServiceCaution().GetCautionList())

        Dim arrhes As New CtrlArrhess()
        arrhes.ShowArrhess()
        ' The arrhes type combo is cleared, so the type becomes the missing field.
        Assert.Equal("Le type Arrhes est obligatoire", Refuse(Of CtrlArrhes)(AddressOf arrhes.Ajouter, "CboTypeArrhes1", Sub(c) Membre(c, "CboTypeArrhes1").Unselect()))
        Assert.Empty(ServiceFactory.CreateServiceArrhes().GetArrhesList())

        Dim depots As New CtrlDepotGaranties()
        depots.ShowDepotGaranties()
        ' A negative amount must be refused with the format message.
        Assert.Equal("Le format saisi est incorrect", Refuse(Of CtrlDepotGarantie)(AddressOf depots.Ajouter, "txtMontant", Sub(c) Texte(c, "txtMontant", "-5")))
        Assert.Empty(ServiceFactory.CreateServiceDepotGarantie().GetDepotGarantieList())

        Dim acomptes As New CtrlAcomptes()
        acomptes.ShowAcomptes()
        Assert.Equal("Le montant est obligatoire", Refuse(Of CtrlAcompte)(AddressOf acomptes.Ajouter, "txtMontant"))
        Assert.Empty(ServiceFactory.CreateServiceAcompte().GetAcompteList())

        Dim periodes As New CtrlPeriodeNonFacturables()
        periodes.Performload()
        periodes.ShowPeriodeNonFacturables()
        ' The end date is set to today, which is not later than the start date, so the dates must
        ' be refused.
        Assert.Equal("La date de fin doit être supérieure à la date de début", Refuse(Of CtrlPeriodeNonFacturable)(AddressOf periodes.Ajouter, "CtrlDateTimePikerFin",
            Sub(c) Membre(c, "CtrlDateTimePikerFin").SetDateTime(Date.Today)))
        ' A rental number that is not a number, on an item (so that no confirmation is asked).
        Dim groupe As New Item() With {.Libelle = "Groupe 20 kVA", .IdItemGroup = 1, .StockQty = 1}
        ' The item is inserted so that the screen can select it.
        ItemData.Insert(groupe)
        Assert.Equal("Le format saisi est incorrect", Refuse(Of CtrlPeriodeNonFacturable)(AddressOf periodes.Ajouter, "txtIdEvt",
            Sub(c)
                Membre(c, "CboItems1").SelectItemById(groupe.IdItem)
                ' "12a" is not a number, so the rental number field must be refused.
                Texte(c, "txtIdEvt", "12a")
            End Sub))
        Assert.Empty(ServiceFactory.CreateServicePeriodeNonFacturable().GetPeriodeNonFacturableList(New PeriodeNonFacturableFiltre()))

        Dim modeles As New CtrlModeleTarifications(SourceModeleTarificationEnum.Livraison) With {.AppContext = New ParametrageGeneral()}
        modeles.ShowModeleTarificationsBySourceModele()
        ' A fixed total is typed but the label stays empty.
        Assert.Equal("Le libellé est obligatoire", Refuse(Of CtrlModeleTarificationLivraison)(AddressOf modeles.Ajouter, "txtLibelle", Sub(c) Texte(Membre(c, "CtrlTarificationLivraison1"), "txtTotalFixe", "80")))
        Assert.Empty(ServiceFactory.CreateServiceModeleTarification().GetModeleTarificationListBySourceModele(SourceModeleTarificationEnum.Livraison))

        Dim ecritures As New CtrlEcritureComptables With {.AppContext = New ParametrageGeneral()}
        ecritures.Performload()
        ecritures.ShowEcritureComptables()
        ' The count taken before is compared after both refusals, to show that neither refusal
        ' saved an entry.
        Dim avant = ServiceFactory.CreateServiceFacture2018().GetEcritureComptableList().Count
        ' The expected message ends with a space, exactly as the screen sets it.
        Assert.Equal("Le numéro de piece est obligatoire ", Refuse(Of CtrlEcritureComptable)(AddressOf ecritures.Ajouter, "txtRefPiece",
            Sub(c)
                Texte(c, "txtLibelle", "Avoir")
                Texte(c, "txtNumEcriture", "2")
                Texte(c, "txtCodeComptable", "411000")
                Texte(c, "txtCredit", "10")
            End Sub))
        ' The piece number is typed but neither a debit nor a credit, so the debit field carries
        ' the error.
        Assert.Equal("Vous devez spécifier au moins le débit ou le crédit", Refuse(Of CtrlEcritureComptable)(AddressOf ecritures.Ajouter, "txtDebit",
            Sub(c)
                Texte(c, "txtLibelle", "Avoir")
                Texte(c, "txtNumEcriture", "2")
                Texte(c, "txtRefPiece", "F-0901")
                Texte(c, "txtCodeComptable", "411000")
            End Sub))
        Assert.Equal(avant, ServiceFactory.CreateServiceFacture2018().GetEcritureComptableList().Count)
    End Sub

    ''' <summary>
    ''' An accounting entry typed with a comma keeps its decimals under a culture whose decimal
    ''' separator is a dot.
    ''' </summary>
    <Fact>
    Public Sub AccountingEntryTypedWithACommaKeepsItsDecimalsUnderADotCulture()
        ' The en-US culture, whose decimal separator is a dot, is restored by Dispose after the
        ' test.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim liste As New CtrlEcritureComptables With {.AppContext = New ParametrageGeneral()}
        liste.Performload()
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter, Valider(Of CtrlEcritureComptable)(
            Sub(c)
                Texte(c, "txtLibelle", "Facture F-0910")
                Texte(c, "txtNumEcriture", "3")
                Texte(c, "txtRefPiece", "F-0910")
                Texte(c, "txtCodeComptable", "411000")
                ' The debit is typed with a comma although the current culture uses a dot.
                Texte(c, "txtDebit", "12,5")
            End Sub)))
        Dim svc = ServiceFactory.CreateServiceFacture2018()
        Dim lue = svc.GetEcritureComptableList().Single(Function(e) e.ReferencePiece = "F-0910")
        ' The entry is deleted before the assertion, so it does not remain if the check fails.
        svc.DeleteEcritureComptableById(lue.Id)
        Assert.Equal(12.5D, lue.Debit)
    End Sub

    ''' <summary>
    ''' The accounting article screen (CtrlArticleComptables hosts WPF, so its list is followed in
    ''' the code): a label and a code no other article has are required before it is saved.
    ''' </summary>
    <Fact>
    Public Sub AccountingArticleNeedsALabelAndAFreeCode()
        Facture2018Data.InsertFamilleComptable(New FamilleComptable() With {.Libelle = "Location"})
        ' The existing article holds code LOC-1, which the second case reuses.
        Facture2018Data.InsertArticleComptable(New ArticleComptable() With {.CodeArticle = "LOC-1", .Libelle = "Location nacelle"})
        ' Each call builds and loads a new screen and shows it modally in a FrmContainer, which
        ' Refuse then answers.
        Dim ouvrir As Action = Sub()
                                   Dim ecran As New CtrlArticleComptable With {.AppContext = New ParametrageGeneral()}
                                   ecran.PerformLoad()
                                   Call New FrmContainer(ecran).ShowDialog()
                               End Sub
        ' A free code with no label must be refused on the label field.
        Assert.Equal("Le libellé est obligatoire ", Refuse(Of CtrlArticleComptable)(ouvrir, "txtLibelle", Sub(c) Texte(c, "txtCodeArticle", "LOC-2")))
        ' A label with the code of an existing article must be refused, and the error appears on
        ' the generate-code checkbox.
        Assert.Equal("Le code article existe déjà", Refuse(Of CtrlArticleComptable)(ouvrir, "chkGenererCodeArticle",
            Sub(c)
                Texte(c, "txtLibelle", "Location groupe")
                Texte(c, "txtCodeArticle", "LOC-1")
                Texte(c, "TxtQtyDefaut", "1")
            End Sub))
    End Sub

    ''' <summary>
    ''' A manual line needs a recorded rental: the list says so and opens no edit screen.
    ''' </summary>
    <Fact>
    Public Sub ManualLineForAnUnknownRentalIsRefused()
        Dim liste As New CtrlLignesComplementFacture()
        Dim erreur = DirectCast(Membre(liste, "ErrorProvider1"), ErrorProvider)
        ' Each case pairs a typed event number with the error expected on that box: empty, not a
        ' number, and a number with no recorded rental.
        For Each cas In {("", "Le n° de l'évenement est manquant"), ("12a", "Le format du n° de l'évenement est incorrect"), ("99999", "Le n° de l'évenement ne correspond à aucun évenement enregistré")}
            Texte(liste, "txtNumEvt", cas.Item1)
            ' An empty result means that adding opened no window at all.
            Assert.Empty(Fenetres.Suivre(AddressOf liste.Ajouter))
            Assert.Equal(cas.Item2, erreur.GetError(Membre(liste, "txtNumEvt")))
        Next
    End Sub

    ''' <summary>
    ''' Presses OK on the edit screen the action opens, filled by the optional step, and returns the
    ''' error shown on the field; the window must have stayed open.
    ''' </summary>
    Private Shared Function Refuse(Of T As Control)(ajouter As Action, champ As String, Optional remplir As Action(Of Object) = Nothing) As String
        Dim message As String = Nothing
        Dim resteOuvert As Boolean
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(ajouter,
            Sub(f)
                ' The screen is the first control of type T in the window's control tree.
                Dim ecran As Object = UiLibFormRulesTests.Tous(f).OfType(Of T)().First()
                If remplir IsNot Nothing Then remplir(ecran)
                DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                ' The window is checked right after OK; a refused screen stays visible.
                resteOuvert = f.Visible
                ' The error message is read from the screen's ErrorProvider1 on the named field.
                message = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(Membre(ecran, champ))
            End Sub))
        Assert.True(resteOuvert)
        Return message
    End Function

    ''' <summary>The texts of the cells the open report window shows; the window is then closed.</summary>
    Private Shared Function CellulesDuRapport() As List(Of String)
        ' Single requires exactly one open report window; disposing it at the end of the Using
        ' closes it.
        Using rapport = Application.OpenForms.OfType(Of FrmRapportContainer)().Single()
            ' The formatted text of every cell of every grid in the report is collected into a
            ' single list.
            Return UiLibFormRulesTests.Tous(rapport).OfType(Of DataGridView)().SelectMany(Function(g) g.Rows.Cast(Of DataGridViewRow)()).
                SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)()).Select(Function(c) CStr(c.FormattedValue)).ToList()
        End Using
    End Function

    ''' <summary>The rows a list screen shows: its grid's data source.</summary>
    Private Shared Function Lignes(liste As Control) As IList
        ' The cast fails if the grid's data source does not implement IList.
        Return DirectCast(DirectCast(Membre(liste, "DataGridView1"), DataGridView).DataSource, IList)
    End Function

    Private Shared Function Membre(o As Object, nom As String) As Object
        Return UiLibFormRulesTests.Membre(o, nom)
    End Function

    Private Shared Sub Texte(o As Object, nom As String, valeur As String)
        ' The named member must be a Control, since only its Text is set.
        DirectCast(Membre(o, nom), Control).Text = valeur
    End Sub

    ''' <summary>Answers the edit window a list opens: fills its screen, then presses OK.</summary>
    Private Shared Function Valider(Of T As Control)(remplir As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   ' The first control of type T in the window is filled, then OK is clicked.
                   remplir(UiLibFormRulesTests.Tous(f).OfType(Of T)().First())
                   DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
               End Sub
    End Function
End Class
