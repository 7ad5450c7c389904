Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports galrarix.soltetia.Printing
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports Xunit

''' <summary>
''' The PDF jobs of 005: the rental contract from a rental written to the test database and read
''' back by FacturationHelper (the planning's "Créer contrat de location"), the rules its blocks
''' compute, and an invoice through FrmRapportContainer and the ReportViewer stand-in. The user's
''' culture is French, as on the machines the program was written for.
''' </summary>
Public Class PrintingTests
    Implements IClassFixture(Of TestDatabase), IDisposable

    Private ReadOnly m_Culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New(fixture As TestDatabase)
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = m_Culture
    End Sub

    ''' <summary>
    ''' A master rental over 2026-03-02 08:00 - 2026-03-05 08:00 for one client: two items at 3 and
    ''' 1, billed 25 HT a day at 20 % VAT. Returns the rental's event id.
    ''' </summary>
    Private Shared Function EcritLocation() As Integer
        Dim societe As New Client() With {.Libelle = "Loca Sud", .EstUtilisatriceDuLogiciel = True}
        societe.Adresse.Ville = "Nîmes"
        ClientData.Insert(societe)
        Dim cli As New Client() With {.Libelle = "Dupont BTP", .TypeClient = 1}
        cli.Adresse.Ville = "Lyon"
        Dim idClient As Integer = ClientData.Insert(cli)
        Dim idTarif As Integer = TarificationData.Insert(New Tarification() With {.TypeTotal = EnumTypeTotalTarification.TotalCalculerParFormule,
            .TypeTarifBase = 1, .FrequenceTarifBase = FrequenceTarificationEnum.Jour, .TarifBaseHT = 25D, .TauxTVA = 20D})
        Dim idMaster As Integer = MasterLocationData.Insert(New MasterLocation() With {.ContratLoc_Date = New Date(2026, 3, 1)})
        Dim idEvt As Integer = LocationData.Insert(New Location() With {.Libelle = "Chantier Part-Dieu", .IdTypeEvenement = 1, .IdClientAFacturer = idClient,
            .DateDebut = New Date(2026, 3, 2, 8, 0, 0), .DateFin = New Date(2026, 3, 5, 8, 0, 0), .IdMasterLocation = idMaster, .IdTarification = idTarif})
        For Each it In {New Item() With {.Libelle = "Nacelle 12 m", .IdItemGroup = 1, .StockQty = 5}, New Item() With {.Libelle = "Groupe électrogène", .IdItemGroup = 1, .StockQty = 5}}
            ItemData.Insert(it)
            LienItemAccessoireEventData.Insert(New LienItemAccessoireChantierEtapeEvent() With {.IdItem = it.IdItem, .IdEvenement = idEvt, .QtyItemLouerInEvt = If(it.Libelle.StartsWith("N"), 3, 1)})
        Next
        Return idEvt
    End Function

    ''' <summary>
    ''' The options as the job's dialog hands them over, with the header blocks, the general
    ''' conditions and the amount columns ticked.
    ''' </summary>
    Private Shared Function Options(appContext As ParametrageGeneral) As OptionsPrinting
        Dim ctrl As New CtrlOptionsPrinting() With {.AppContext = appContext}
        ctrl.performLoad()
        ctrl.updateOptionsPrinting()
        Dim o As OptionsPrinting = ctrl.CurrentModeleOptionsPrinting.OptionsPrintingConfig
        o.ImprimerLogo = True
        o.ImprimerBlocInfoSociete = True
        o.ImprimerBlocDateEdition = True
        o.ImprimerConditionGenerales = True
        o.AfficherElementLouerCol9 = True
        o.AfficherElementLouerCol10 = True
        o.AfficherElementLouerCol11 = True
        o.AfficherElementLouerCol12 = True
        Return o
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ContractPdfIsWrittenFromTheRentalInTheDatabase(unBloc As Boolean)
        Dim helper As New FacturationHelper() With {.AppContext = New ParametrageGeneral()}
        Dim master As MasterContratLocation = helper.CreateMasterContratLocation(EcritLocation())
        master.AppContext = helper.AppContext
        Dim imprimeur As MasterContratLoc3BlocSimplifierPrinting = If(unBloc, New MasterContratLoc1BlocSimplifierPrinting(), New MasterContratLoc3BlocSimplifierPrinting())
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_contrat" & unBloc & ".pdf")

        Dim ouvert As String = Dialogues.Repond(fichier, Sub() imprimeur.createDocumentAImprimer(master, Options(helper.AppContext)))

        Assert.Equal(fichier, ouvert)
        Dim texte As String = Nothing
        Assert.Equal(3, Pdf.Lit(fichier, texte))
        Assert.Contains("Nacelle 12 m (02/03/2026 au 05/03/2026 - loc n° ", texte)
        Assert.Contains("Total TTC : 360,00 EUR", texte)
        ' The lines the invoice is later made from are stored with the contract.
        Dim lignes = ServiceFactory.CreateServiceFacture2018().GetLigneContratListByFiltre(New LigneContratFiltre() With {.IdMasterEvt = master.NumMasterContrat})
        Assert.Equal({9D, 3D}, lignes.Select(Function(l) l.Quantite))
        Assert.Equal(300D, lignes.Sum(Function(l) l.Quantite * l.MontantUnitaire))
    End Sub

    ''' <summary>
    ''' A titled column 8 of the rented items that the options hide stays off the contract,
    ''' while column 9 is still shown.
    ''' </summary>
    <Fact>
    Public Sub ContractLeavesOutTheHiddenColumn8()
        Dim helper As New FacturationHelper() With {.AppContext = New ParametrageGeneral()}
        Dim master As MasterContratLocation = helper.CreateMasterContratLocation(EcritLocation())
        master.AppContext = helper.AppContext
        Dim o As OptionsPrinting = Options(helper.AppContext)
        o.ElementLouerTitreCol8 = "Compteur"
        o.AfficherElementLouerCol8 = False
        o.AfficherElementLouerCol9 = True
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_colonne8.pdf")

        Dialogues.Repond(fichier, Sub() Call New MasterContratLoc3BlocSimplifierPrinting().createDocumentAImprimer(master, o))

        Dim texte As String = Nothing
        Pdf.Lit(fichier, texte)
        Assert.Contains("Nb Elément", texte)
        Assert.DoesNotContain("Compteur", texte)
    End Sub

    ''' <summary>
    ''' The job's progress window is closed, not just hidden, once the contract is shown.
    ''' </summary>
    <Fact>
    Public Sub ContractJobClosesItsProgressWindow()
        Dim helper As New FacturationHelper() With {.AppContext = New ParametrageGeneral()}
        Dim master As MasterContratLocation = helper.CreateMasterContratLocation(EcritLocation())
        master.AppContext = helper.AppContext
        Dim avant = Application.OpenForms.OfType(Of FrmContainer)().ToList()

        Dialogues.Repond(Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_progression.pdf"),
                         Sub() Call New MasterContratLoc3BlocSimplifierPrinting().createDocumentAImprimer(master, Options(helper.AppContext)))

        Assert.Empty(Application.OpenForms.OfType(Of FrmContainer)().Except(avant))
    End Sub

    ''' <summary>
    ''' The planning printed with a keyword that no item matches: the active chantier has nothing
    ''' to show, so the PDF saved and opened holds one blank page.
    ''' </summary>
    <Fact>
    Public Sub PlanningWithoutShownItemIsOneBlankPage()
        Dim planning As New PlanningPrinting() With {.AppContext = New ParametrageGeneral(), .CalendarSelectionStart = New Date(2026, 3, 1),
                                                     .RestrictionAffichageMotCle = "Grue 80 t", .ListChantierAvecItem = New ChantierList()}
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_planning.pdf")

        Assert.Equal(fichier, Dialogues.Repond(fichier, AddressOf planning.ImprimePlanning))

        Dim texte As String = Nothing
        Assert.Equal(1, Pdf.Lit(fichier, texte))
    End Sub

    ''' <summary>
    ''' The page bitmap of the planning is the page at 100 px per inch, so it covers the page:
    ''' drawn at one point a pixel, the calendar's last days fell off the page's right edge.
    ''' </summary>
    <Fact>
    Public Sub PlanningImageIsDrawnAtThePageSize()
        Using doc As PdfDocument = PdfReader.Open(ImprimePlanning("Nacelle ciseaux 10 m", 1), PdfDocumentOpenMode.Import)
            Assert.Contains("842 0 0 595 0 0 cm", Encoding.ASCII.GetString(doc.Pages(0).Contents.CreateSingleContent().Stream.UnfilteredValue))
        End Using
    End Sub

    ''' <summary>
    ''' Two calendars side by side are wider than a page: the second one's right part goes on a
    ''' page of its own instead of being left out.
    ''' </summary>
    <Fact>
    Public Sub PlanningWithTwoCalendarsGoesOnOverASecondPage()
        Dim texte As String = Nothing
        Assert.Equal(2, Pdf.Lit(ImprimePlanning("Nacelle ciseaux 8 m", 2), texte))
    End Sub

    ''' <summary>
    ''' The planning of March 2026 with the given number of calendars, showing one new item of
    ''' worksite 1; returns the PDF saved.
    ''' </summary>
    Private Shared Function ImprimePlanning(libelle As String, calendriers As Integer) As String
        Dim it As New Item() With {.Libelle = libelle, .IdItemGroup = 1, .StockQty = 1}
        ItemData.Insert(it)
        LienChantierItemData.Insert(New LienChantierItem() With {.IdChantier = 1, .IdItem = it.IdItem})
        Dim planning As New PlanningPrinting() With {.AppContext = New ParametrageGeneral() With {.DisplayedIdtemGroupList = New List(Of Integer) From {1}},
                                                     .CalendarSelectionStart = New Date(2026, 3, 1), .NbPlanningAAfficher = calendriers,
                                                     .RestrictionAffichageMotCle = libelle, .ListChantierAvecItem = New ChantierList()}
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_planning" & calendriers & ".pdf")
        Assert.Equal(fichier, Dialogues.Repond(fichier, AddressOf planning.ImprimePlanning))
        Return fichier
    End Function

    ''' <summary>
    ''' A day rate bills the rental's span in days (2.5 from Monday 08:00 to Wednesday 20:00),
    ''' rounded up to whole days only when the settings ask for it.
    ''' </summary>
    <Theory>
    <InlineData(False, 2.5)>
    <InlineData(True, 3)>
    Public Sub DayRateQuantityIsRoundedUpOnlyWhenTheSettingsAskForIt(arrondir As Boolean, jours As Decimal)
        Dim c As New ContratLocation() With {.AppContext = New ParametrageGeneral() With {.ArrondirQtyUnitaire = arrondir},
            .Location = New Location() With {.DateDebut = New Date(2026, 3, 2, 8, 0, 0), .DateFin = New Date(2026, 3, 4, 20, 0, 0)},
            .TarificationLoc = New Tarification() With {.FrequenceTarifBase = FrequenceTarificationEnum.Jour}}
        Assert.Equal(jours, New Imprimeur().Quantite(c, New OptionsPrinting()))
    End Sub

    ''' <summary>
    ''' A flat total over several items is printed once, on the "Total Forfait" line; the lines
    ''' stored for the invoice share it out evenly.
    ''' </summary>
    <Fact>
    Public Sub FlatTotalIsPrintedOnceAndSharedOutOverTheItems()
        Dim c As New ContratLocation() With {.Location = New Location() With {.IdEvenement = 7},
            .TarificationLoc = New Tarification() With {.TypeTotal = EnumTypeTotalTarification.TotalFixe, .TotalFixeHT = 100D},
            .ListItemLouer = New List(Of Item) From {New Item() With {.IdItem = 1, .Libelle = "Barrière"}, New Item() With {.IdItem = 2, .Libelle = "Pompe"}}}
        Dim imp As New Imprimeur()

        Dim lignes = imp.LignesForfait(c)

        Assert.Equal({Nothing, Nothing, "100,00"}, lignes.Select(Function(l) l.TotalLigne))
        Assert.Equal({50D, 50D}, imp.LignesEnregistrees.Select(Function(l) l.MontantUnitaire))
    End Sub

    ''' <summary>
    ''' A grid row is as tall as its tallest cell: text wider than its column wraps, and each line
    ''' break adds a line.
    ''' </summary>
    <Fact>
    Public Sub GridRowGrowsWithTheLinesOfItsText()
        Dim police As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World)
        Dim court As Single = Grille(police, 1000, "Nacelle").Hauteur
        Assert.Equal(court + 2 * police.Height, Grille(police, 1000, "Nacelle" & Environment.NewLine & "12 m" & Environment.NewLine & "TP").Hauteur, 3)
        Assert.Equal(court + 2 * police.Height, Grille(police, 1000, String.Join(" ", Enumerable.Repeat("Nacelle", 8))).Hauteur, 3)
    End Sub

    ''' <summary>
    ''' Rows that don't fit in the height left on the page are left for the next page: the grid
    ''' notes where it stopped and that it goes on.
    ''' </summary>
    <Fact>
    Public Sub GridRowsBeyondThePageAreLeftForTheNext()
        Dim g = Grille(New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World), 130, Enumerable.Repeat("Nacelle", 10).ToArray())
        Assert.True(g.Bloc.TableauScinde)
        Assert.InRange(g.Bloc.EnregistrementDejaEcrit, 1, 9)
    End Sub

    ''' <summary>
    ''' A rental item grid 100 wide (column 1 only) holding one row a text, measured in
    ''' the given height.
    ''' </summary>
    Private Shared Function Grille(police As Font, hauteurDispo As Single, ParamArray textes As String()) As (Bloc As BlocGrilleItemLouer, Hauteur As Single)
        Dim b As New BlocGrilleItemLouer() With {.TailleCol1 = 100, .LargeurTableau = 100, .HauteurTitreBloc = 15, .HauteurEnteteTableau = 30}
        b.LigneGrilleList.AddRange(textes.Select(Function(t) New LigneGrille() With {.ValeurCol1 = t}))
        Dim page As New PdfPage(New PdfDocument())
        Dim r = New BlocGrilleItemLouerRenderer(b, police, police, police, hauteurDispo, False, New PdfTools(), 10, True, False).Render(XGraphics.FromPdfPage(page), False)
        Return (b, r.Height)
    End Function

    ''' <summary>
    ''' The rental details block is as wide as its widest line: a long contract number keeps its
    ''' width under a shorter deposit line.
    ''' </summary>
    <Fact>
    Public Sub RentalDetailsBlockIsAsWideAsItsWidestLine()
        Dim b As New BlocInfosLocation() With {.NumeroContrat = "LOC-2026-03-000457-LYON", .Caution = 500D, .Devise = "EUR", .Rectangle = New RectangleF(20, 0, 100, 0)}
        Using police As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World), g = XGraphics.FromPdfPage(New PdfPage(New PdfDocument()))
            Dim r = New BlocInfosLocationRendere(b, police, police, police, police, New PdfTools(), False).Render(g, False)
            Assert.Equal(g.MeasureString("N° contrat: " & b.NumeroContrat, PdfTools.ToXFont(police), XStringFormats.TopLeft).Width, r.Width, 1)
        End Using
    End Sub

    ''' <summary>
    ''' A measuring pass of a signature box gives its size and leaves the page blank.
    ''' </summary>
    <Fact>
    Public Sub SignatureBoxMeasuringPassDrawsNothing()
        Dim doc As New PdfDocument()
        Dim b As New BlocSignature() With {.Texte = "Signature client", .Rectangle = New RectangleF(20, 20, 150, 50)}
        Using g = XGraphics.FromPdfPage(doc.AddPage()), police As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World)
            Assert.Equal(New SizeF(150, 50), New BlocSignatureRenderer(b, police, New PdfTools()).Render(g, False).Size)
        End Using
        Assert.DoesNotContain("Signature client", Pdf.Texte(doc, "_signature"))
    End Sub

    ''' <summary>
    ''' A measuring pass of the contract title gives its frame's size and leaves the page blank.
    ''' </summary>
    <Fact>
    Public Sub TitleMeasuringPassDrawsNothing()
        Dim doc As New PdfDocument()
        Dim b As New BlocTitre() With {.Titre = "Contrat de location", .Rectangle = New RectangleF(20, 20, 555, 0)}
        Using g = XGraphics.FromPdfPage(doc.AddPage()), police As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.World)
            Assert.Equal(555, New BlocTitreRenderer(b, police, police, police, police, New PdfTools()).Render(g, False).Width)
        End Using
        Assert.DoesNotContain("Contrat de location", Pdf.Texte(doc, "_titre"))
    End Sub

    ''' <summary>
    ''' The page-number text of a new document is drawn with the page's graphics, counted back
    ''' from the bottom right corner.
    ''' </summary>
    <Fact>
    Public Sub TextIsDrawnOnThePageFromItsCorner()
        Dim outil As New PdfTools()
        Dim doc As PdfDocument = outil.CreateNewPdfDocument("Contrat", 1)
        Using g = XGraphics.FromPdfPage(doc.Pages(0))
            outil.DessineText(g, "Page 1 / 1", -80, -30, 60, 12)
        End Using
        Assert.Contains("Page 1 / 1", Pdf.Texte(doc, "_texte"))
    End Sub

    ''' <summary>
    ''' The complement block keeps its VAT lines, printed after the manual entries and before the
    ''' down payment.
    ''' </summary>
    <Fact>
    Public Sub ComplementBlockKeepsItsVatLines()
        Dim lignes = {BlocItemType.LigneSaisieManuelle, BlocItemType.LigneTva, BlocItemType.Acompte}.Select(Function(t) New LigneGrille() With {.TypeLigneGrille = t}).ToList()
        Assert.Equal(lignes, New Imprimeur().Complement(lignes))
    End Sub

    ''' <summary>
    ''' Printing a down-payment invoice from the invoice list (CtrlFactures.Imprimer): the report
    ''' goes through FrmRapportContainer, the viewer renders it, and the PDF is saved where the user
    ''' says and opened.
    ''' </summary>
    <Fact>
    Public Sub DownPaymentInvoicePdfIsWrittenThroughTheReportViewer()
        Dim helper As New Facture2018Helper() With {.AppContext = New ParametrageGeneral()}
        Dim article As Integer = Facture2018Data.InsertArticleComptable(New ArticleComptable() With {.CodeArticle = "ACO", .Libelle = "Acompte"})
        Dim id As Integer = helper.SaveFacture(New Facture2018() With {
            .FactEntete = New FactEntete2018() With {.NumFacture = "FA-ACO-7", .TypeFacture = FactureTypeEnum.FactureAcompte, .Statut = 1, .DateCreation = Date.Today, .DateEcheance = Date.Today},
            .FactPied = New FactPied2018() With {.TotalTTC = 120D, .NetAPayer = 120D},
            .FactLignes = New FactLigne2018List() From {New FactLigne2018() With {.LibelleLigne = "Acompte location nacelle", .IdArticleComptable = article, .MontantUnitaire = 100D, .Quantite = 1D, .TauxTva = 20D}}})
        Dim rapport As RapportData = helper.PreparePrintableFacture(helper.GetFactureCompleteByIdEntete(id), New StringBuilder(), False, 11)
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_acompte.pdf")

        Assert.Equal(fichier, Dialogues.Repond(fichier, Sub() Call New FrmRapportContainer().AfficheRapport(rapport)))

        Dim texte As String = Nothing
        Pdf.Lit(fichier, texte)
        Assert.Contains("NumFacture: FA-ACO-7", texte)
        Assert.Contains("Acompte location nacelle", texte)
    End Sub

    ''' <summary>
    ''' The rental and the delivery listings of the editions manager (CtrlEditManagerWpf) show an
    ''' accessory on the line of each event of the period that carries it.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ListingShowsASharedAccessoryOnEachLine(livraisons As Boolean)
        Dim idAcc As Integer = AccessoireData.Insert(New Accessoire() With {.Libelle = "Harnais antichute"})
        Dim jour As New Date(2031, If(livraisons, 5, 6), 2, 8, 0, 0)
        For Each debut In {jour, jour.AddDays(1)}
            Dim id As Integer = If(livraisons, LivraisonData.Insert(New Livraison() With {.Libelle = "Tournée", .DateDebut = debut, .DateFin = debut.AddHours(8)}),
                                   LocationData.Insert(New Location() With {.Libelle = "Location", .IdTypeEvenement = 1, .DateDebut = debut, .DateFin = debut.AddHours(8)}))
            LienItemAccessoireEventData.Insert(New LienItemAccessoireChantierEtapeEvent() With {.IdAccessoire = idAcc, .IdEvenement = id})
        Next
        Dim rdata As New RapportData() With {.PeriodeDebutRapport = jour.Date, .PeriodeFinRapport = jour.Date.AddDays(1)}
        Dim helper As New RapportHelper() With {.AppContext = New ParametrageGeneral()}

        If livraisons Then helper.CompleteInfosRapport_ListeLivraison(rdata) Else helper.CompleteInfosRapport_ListeLocation(rdata)

        Assert.Equal(2, rdata.ListeLigneRapport.Count)
        Assert.All(rdata.ListeLigneRapport, Sub(l) Assert.EndsWith("Harnais antichute", If(livraisons, l.strAccessoireALivrer, l.InfosAccessoireLouer)))
    End Sub

    ''' <summary>
    ''' Opens the block rules of the contract printer to the tests.
    ''' </summary>
    Private Class Imprimeur
        Inherits MasterContratLoc3BlocSimplifierPrinting

        Public Function Quantite(c As ContratLocation, o As OptionsPrinting) As Decimal
            Return GetQtyTarifBaseSelonFrequence(c, o, Nothing)
        End Function

        Public Function LignesForfait(c As ContratLocation) As List(Of LigneGrille)
            Dim total As Decimal = 0
            Dim lignes = c.ListItemLouer.Select(Function(it) CreateFactLigneLocWithTotalFixe(c, it, c.ListItemLouer.Count, New OptionsPrinting(), total)).ToList()
            lignes.Add(CreateLigneSousTotalForfaitFixe(c, total, c.ListItemLouer.Count, New OptionsPrinting()))
            Return lignes
        End Function

        Public Function Complement(lignes As List(Of LigneGrille)) As List(Of LigneGrille)
            Return RegroupeLignesBlocComplement(lignes)
        End Function

        Public ReadOnly Property LignesEnregistrees As List(Of LigneGrille)
            Get
                Return m_LstLigneGrilleForBdd
            End Get
        End Property
    End Class
End Class

''' <summary>
''' Answers the program's modal dialogs while an action runs, as a user would (Fenetres.Suivre):
''' the save dialog gets the file name and Save; a message box fails the test with its text.
''' Mono opens documents through xdg-open: a stand-in first on the PATH notes the file it is
''' given instead of starting a viewer. Returns the file opened.
''' </summary>
Public Class Dialogues
    Public Shared Function Repond(fichier As String, action As Action) As String
        File.Delete(fichier)
        Dim dossier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "_bin")
        Dim note As String = Path.Combine(dossier, "ouvert.txt")
        Directory.CreateDirectory(dossier)
        File.Delete(note)
        File.WriteAllText(Path.Combine(dossier, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & note & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dossier, "xdg-open")).WaitForExit()
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(dossier) Then
            Environment.SetEnvironmentVariable("PATH", dossier & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If

        ' Only the save dialog may open: any other window stays in the list, a message box by its text.
        Dim enregistrements As New List(Of String)
        Dim vues = Fenetres.Suivre(action,
                                   Sub(f)
                                       Dim nom = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       If nom Is Nothing OrElse TypeOf f.AcceptButton IsNot Button Then Return
                                       enregistrements.Add(f.GetType().Name)
                                       nom.Text = fichier
                                       CType(f.AcceptButton, Button).PerformClick()
                                   End Sub)
        Assert.True(vues.SequenceEqual(enregistrements), String.Join(vbLf, vues))

        For i As Integer = 1 To 50
            If File.Exists(note) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(note), File.ReadAllText(note).Trim(), Nothing)
    End Function
End Class

''' <summary>
''' The page count of a PDF and the text its pages draw (the strings of their Tj operators),
''' read back with PDFsharp.
''' </summary>
Public Class Pdf
    Public Shared Function Lit(fichier As String, ByRef texte As String) As Integer
        Dim sb As New StringBuilder()
        Using doc As PdfDocument = PdfReader.Open(fichier, PdfDocumentOpenMode.Import)
            For Each page As PdfPage In doc.Pages
                For Each item In page.Contents.Elements
                    Dim contenu As String = Encoding.GetEncoding(28591).GetString(CType(CType(item, PdfSharp.Pdf.Advanced.PdfReference).Value, PdfDictionary).Stream.UnfilteredValue)
                    For Each m As Match In Regex.Matches(contenu, "\(((?:\\.|[^\\)])*)\)\s*Tj")
                        sb.Append(Regex.Replace(m.Groups(1).Value, "\\(.)", "$1")).Append(" ")
                    Next
                Next
            Next
            texte = sb.ToString()
            Return doc.PageCount
        End Using
    End Function

    ''' <summary>
    ''' The text that a document built in the test draws, once saved as a temporary file named
    ''' after the test database and the given suffix.
    ''' </summary>
    Public Shared Function Texte(doc As PdfDocument, suffixe As String) As String
        Dim fichier As String = Path.Combine(Path.GetTempPath(), TestDatabase.Base & suffixe & ".pdf")
        doc.Save(fichier)
        Dim lu As String = Nothing
        Lit(fichier, lu)
        Return lu
    End Function
End Class
