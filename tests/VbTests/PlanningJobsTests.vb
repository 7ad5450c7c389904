Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.UI
Imports Xunit

''' <summary>
''' The jobs of the Planning menu, each through its list screen as the main window opens it, over
''' the test database: add, reopen, edit, reopen, delete, reopen; then the rules they rest on.
''' </summary>
Public Class PlanningJobsTests
    Implements IClassFixture(Of TestDatabase)

    <Fact>
    Public Sub MessagesAreAddedEditedAndDeletedFromTheirList()
        ' Messages have one required text field, so add and modify each type only the title.
        Parcourir(Of CtrlMessage)(Function() New CtrlMessages(),
                                  Sub(l) DirectCast(l, CtrlMessages).ShowMessages(), "Titre",
                                  {"txtTitre", "Livraison camion 2"}, {"txtTitre", "Livraison camion 3"})
    End Sub

    <Fact>
    Public Sub VehiclesAreAddedEditedAndDeletedFromTheirList()
        ' Adding fills both label and registration; modifying changes only the label, the value
        ' the list column is checked on.
        Parcourir(Of CtrlVehiculeLivraison)(Function() New CtrlVehiculeLivraisons(),
                                  Sub(l) DirectCast(l, CtrlVehiculeLivraisons).ShowVehiculeLivraisons(), "Libelle",
                                  {"txtLibelle", "Camion benne", "txtImmat", "AB-123-CD"}, {"txtLibelle", "Camion plateau"})
    End Sub

    <Fact>
    Public Sub VehicleAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlVehiculeLivraisons()
        ' The list is filled without being hosted in a form, and rows are read straight from its
        ' grid.
        liste.ShowVehiculeLivraisons()
        ' The function handed over adds a vehicle through the screen and returns the id the list
        ' then shows for it.
        InvoicingJobsTests.AjoutPendantCeluiDUnAutre("vehicule_livraison", "ID",
            Function()
                Fenetres.Suivre(AddressOf liste.Ajouter, Saisir(Of CtrlVehiculeLivraison)({"txtLibelle", "Camion grue", "txtImmat", "EF-456-GH"}))
                ' The grid's bound list is taken to end with the row just added.
                Return DirectCast(Grille(liste).DataSource, IList).Cast(Of VehiculeLivraison)().Last().id
            End Function)
    End Sub

    <Fact>
    Public Sub WorksitesAreAddedEditedAndDeletedFromTheirList()
        ' Deleting the row shown as DEFAUT is refused, and the only window seen is the refusal
        ' message; no answer callback is needed.
        Dim refus = Cliquer(Function() New CtrlChantiers() With {.AppContext = New ParametrageGeneral()},
                            Sub(l) DirectCast(l, CtrlChantiers).ShowChantiers(""), "btnSupprimer", "DEFAUT", Nothing)
        Assert.Equal({"Ce chantier peut être modifié mais ne peut pas être supprimé"}, refus)
        Parcourir(Of CtrlChantier)(Function() New CtrlChantiers() With {.AppContext = New ParametrageGeneral()},
                                  Sub(l) DirectCast(l, CtrlChantiers).ShowChantiers(""), "CodeAffaire",
                                  {"txtCodeAffaire", "AFF-01", "txtLibelle", "Gymnase"}, {"txtCodeAffaire", "AFF-02"})
    End Sub

    <Fact>
    Public Sub ClientsAreAddedEditedAndDeletedFromTheirList()
        ' A new user's few clients: the free version's cap (5 listed) is another test's.
        For Each c As Client In ClientData.GetClientList()
            ClientData.Delete(c)
        Next
        Parcourir(Of CtrlClient)(Function() New CtrlClients() With {.AppContext = New ParametrageGeneral()},
                                  Sub(l)
                                      ' PerformLoad runs the screen's Load before ShowClients
                                      ' fills the grid, as when the screen is shown.
                                      DirectCast(l, CtrlClients).PerformLoad()
                                      DirectCast(l, CtrlClients).ShowClients()
                                  End Sub, "Libelle",
                                  {"txtLibelleClient", "Mairie de Bron"}, {"txtLibelleClient", "Mairie de Vénissieux"})
    End Sub

    <Fact>
    Public Sub ClientAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        ' A new user's few clients: the free version's cap (5 listed) is another test's.
        For Each c As Client In ClientData.GetClientList()
            ClientData.Delete(c)
        Next
        Dim liste As New CtrlClients() With {.AppContext = New ParametrageGeneral()}
        liste.PerformLoad()
        liste.ShowClients()
        InvoicingJobsTests.AjoutPendantCeluiDUnAutre("client", "ID_CLIENT",
            Function()
                Fenetres.Suivre(AddressOf liste.Ajouter, Saisir(Of CtrlClient)({"txtLibelleClient", "Mairie de Décines"}))
                Return DirectCast(Grille(liste).DataSource, IList).Cast(Of Client)().Last().idClient
            End Function)
    End Sub

    <Fact>
    Public Sub ClientAddressEditedFromTheListIsSaved()
        ' The client is written through the data layer, not the screen, and Insert returns its id
        ' for the checks below.
        Dim client As New Client() With {.Libelle = "Mairie de Saint-Priest", .TypeClient = 1}
        client.Adresse.AdresseLigne1 = "Place Charles Ottina"
        Dim id = ClientData.Insert(client)
        ' Modify on that row opens a single window hosting a CtrlAdresseSimple, where only the
        ' street is typed before OK.
        Assert.Equal({"FrmContainer"}, Cliquer(Function() New CtrlClients() With {.AppContext = New ParametrageGeneral()},
                                               Sub(l)
                                                   DirectCast(l, CtrlClients).PerformLoad()
                                                   DirectCast(l, CtrlClients).ShowClients()
                                               End Sub, "btnModifier", "Mairie de Saint-Priest", Saisir(Of CtrlAdresseSimple)({"txtRue", "Rue Aristide Briand"})))
        ' The street is read back from the database, not from the screen.
        Assert.Equal("Rue Aristide Briand", ClientData.GetClientByIdClient(id).Adresse.AdresseLigne1)
        ' Removed so later tests listing clients do not see it.
        ClientData.Delete(ClientData.GetClientByIdClient(id))
    End Sub

    <Fact>
    Public Sub AlarmsAreAddedEditedAndDeletedFromTheirList()
        ' IdEvenementType must agree with the type passed to ShowEvenementsByType; this test uses
        ' 3 for alarms.
        Parcourir(Of CtrlAlarme)(Function() New CtrlEvenementsGrid() With {.AppContext = New ParametrageGeneral(), .IdEvenementType = 3},
                                  Sub(l)
                                      DirectCast(l, CtrlEvenementsGrid).PerformLoad()
                                      DirectCast(l, CtrlEvenementsGrid).ShowEvenementsByType(3)
                                  End Sub, "Libelle",
                                  {"txtTitre", "Rappeler le client"}, {"txtTitre", "Rappeler la mairie"})
        ' The alarm's own row goes with its event.
        Using c As New MySql.Data.MySqlClient.MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base)
            c.Open()
            ' After the delete done by Parcourir, no alarme row may point to an evenement id that
            ' no longer exists.
            Assert.Equal(0L, CLng(New MySql.Data.MySqlClient.MySqlCommand("SELECT COUNT(*) FROM alarme WHERE ID_EVT NOT IN (SELECT ID_EVT FROM evenement)", c).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub RentalsAreListedAndDeletedFromTheirList()
        ' Same grid as the alarm test, with event type 1 used here for rentals.
        Dim ouvrir = Function() New CtrlEvenementsGrid() With {.AppContext = New ParametrageGeneral(), .IdEvenementType = 1}
        Dim afficher = Sub(l As Control)
                           DirectCast(l, CtrlEvenementsGrid).PerformLoad()
                           DirectCast(l, CtrlEvenementsGrid).ShowEvenementsByType(1)
                       End Sub
        Dim loc = EcritLocation("Location nacelle")
        ' Add and edit open the WPF CtrlLocationWpf: followed through the code, not run here.
        Dim vues = Cliquer(ouvrir, afficher, "btnSupprimer", "Location nacelle", Nothing)
        ' Delete asks exactly one question, naming the rental's label, and oui:=True in Cliquer
        ' answers yes.
        Assert.Equal({"Confirmez-vous la suppression de l'élément (Location nacelle)?"}, vues)
        Dim liste = ouvrir()
        afficher(liste)
        ' The list is reopened from the database; no row may still be bound to the deleted
        ' rental's id.
        Assert.Empty(Grille(liste).Rows.Cast(Of DataGridViewRow)().Where(Function(r) DirectCast(r.DataBoundItem, Evenement).IdEvenement = loc.IdEvenement))
    End Sub

    <Fact>
    Public Sub DeliveryPlannedFromARentalIsEditedAndDeletedFromTheDeliveriesList()
        Dim loc = EcritLocation("Location groupe")
        ' What the rental screens do once a rental is saved (CtrlEvenementsGrid.vb:299): offer a
        ' delivery, prefilled from the rental.
        Dim ui As New EvenementHelperUI() With {.AppContext = Contexte()}
        Dim titre As String = Nothing
        ' First comes a question answered yes, then the delivery window; the callback reads the
        ' prefilled title before clicking OK.
        Dim vues = Fenetres.Suivre(Sub() ui.AddOrUpdateLivraisonFromLocation(0, loc),
                                   Sub(f)
                                       Dim ecran = UiLibFormRulesTests.Tous(f).OfType(Of CtrlLivraison)().First()
                                       titre = DirectCast(UiLibFormRulesTests.Membre(ecran, "txtLibelle"), TextBox).Text
                                       DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                                   End Sub, oui:=True)
        Assert.Equal({"Voulez vous planifier une livraison pour cette location ? ", "FrmContainer"}, vues)
        ' The prefilled title is the fixed text, the rental's id, two spaces, then the rental's
        ' label in brackets.
        Assert.Equal("Livraison location n° " & loc.IdEvenement & "  (Location groupe)", titre)

        ' ajoute:=False because the delivery already exists: with N rows, avant becomes N-1, the
        ' add check expects N, and after the delete N-1 rows remain.
        Parcourir(Of CtrlLivraison)(Function() New CtrlEvenementsGrid() With {.AppContext = Contexte(), .IdEvenementType = 2},
                                  Sub(l)
                                      DirectCast(l, CtrlEvenementsGrid).PerformLoad()
                                      DirectCast(l, CtrlEvenementsGrid).ShowEvenementsByType(2)
                                  End Sub, "Libelle", {"txtLibelle", "Livraison location n° " & loc.IdEvenement & "  (Location groupe)"}, {"txtLibelle", "Livraison du groupe"},
                                  ajoute:=False)
    End Sub

    <Fact>
    Public Sub DeliveryEditedWithItsAlarmTitleClearedKeepsItsAlarm()
        Dim loc = EcritLocation("Location avec alarme")
        Dim ui As New EvenementHelperUI() With {.AppContext = Contexte()}
        Dim alarme = Sub(f As Form, titre As String)
                         Dim ecran = UiLibFormRulesTests.Tous(f).OfType(Of CtrlLivraison)().First()
                         ' Ticking ChkPlanifAlarme makes the delivery save an alarm, with the
                         ' title and a time two days ahead at 8:00.
                         DirectCast(UiLibFormRulesTests.Membre(ecran, "ChkPlanifAlarme"), CheckBox).Checked = True
                         Dim ctrl = DirectCast(UiLibFormRulesTests.Membre(ecran, "CtrlAlarme1"), CtrlAlarme)
                         ctrl.txtTitre.Text = titre
                         ctrl.CtrlDateTimeAlarme.SetDateTime(Date.Today.AddDays(2).AddHours(8))
                         DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                     End Sub
        Fenetres.Suivre(Sub() ui.AddOrUpdateLivraisonFromLocation(0, loc), Sub(f) alarme(f, "Appeler le chauffeur"), oui:=True)
        Dim liens = ServiceFactory.CreateServiceLienEvenement()
        ' Links go rental to delivery to alarm; Assert.Single both checks there is one link and
        ' returns it.
        Dim idLivraison = Assert.Single(liens.GetListLienEvenementByIdParent(loc.IdEvenement)).EvtEnfant
        Dim idAlarme = Assert.Single(liens.GetListLienEvenementByIdParent(idLivraison)).EvtEnfant

        ' OK with the title cleared shows the error; the window is then closed, and the alarm stays.
        Fenetres.Suivre(Sub() ui.AddOrUpdateLivraisonFromLocation(idLivraison, loc), Sub(f) alarme(f, ""), oui:=True)
        Assert.Equal("Appeler le chauffeur", ServiceFactory.CreateServiceAlarme().GetAlarmeByIdEvt(idAlarme).Libelle)
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldsShowTheScreensMessagesAndSaveNothing()
        ' Each case names a screen, the field left empty and the error the screen's ErrorProvider
        ' must set on it.
        For Each cas In {(CType(New CtrlMessage(), Control), "txtTitre", "Le titre est obligatoire"),
                         (CType(New CtrlAlarme(), Control), "txtTitre", "Le titre est obligatoire"),
                         (CType(New CtrlChantier(), Control), "txtCodeAffaire", "Le code affaire est obligatoire"),
                         (CType(New CtrlChantier(), Control), "txtLibelle", "Le libellé est obligatoire"),
                         (CType(New CtrlClient(), Control), "txtLibelleClient", "Le nom du client est obligatoire")}
            Dim ecran = cas.Item1
            Dim vues = Fenetres.Suivre(Sub()
                                           ' ShowDialog blocks until the callback clicks OK; since
                                           ' validation fails, the result must not be OK and
                                           ' nothing is saved.
                                           Using f As New FrmContainer(ecran)
                                               Assert.NotEqual(DialogResult.OK, f.ShowDialog())
                                           End Using
                                       End Sub,
                                       Sub(f) DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick())
            ' The error is read from the screen's own ErrorProvider for that field.
            Assert.Equal(cas.Item3, DirectCast(UiLibFormRulesTests.Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(UiLibFormRulesTests.Membre(ecran, cas.Item2)))
        Next
    End Sub

    <Fact>
    Public Sub WholeDayRentalsOfOneItemOnTheSameDayAddALineInEachCalendar()
        ' Two rentals of the same item, each from midnight to midnight on the same day, with one-day
        ' slots (NbPeriodeInJour = 1): the item needs a second line in both calendars.
        Dim jour As New Date(2026, 3, 2)
        ' Each rental runs from midnight to the next midnight, so both cover the same single day
        ' with item 5.
        Dim louee = Function(id As Integer) New Location() With {.IdEvenement = id, .DateDebut = jour, .DateFin = jour.AddDays(1),
                                                                 .LstItemLouer = New ItemList() From {New Item() With {.IdItem = 5}}}
        Dim chantier As New Chantier() With {
            .ParamCal1 = New ParametrageCalendrier() With {.LocationList = New List(Of Location) From {louee(1), louee(2)}},
            .ParamCal2 = New ParametrageCalendrier() With {.LocationList = New List(Of Location) From {louee(1), louee(2)}}}
        Using planning As New CtrlImgPlanningMensuelMulti() With {.DateDebutMois1 = jour, .DateFinMois1 = jour.AddDays(3),
                                                                .DateDebutMois2 = jour, .DateFinMois2 = jour.AddDays(3)}
            Dim type = GetType(CtrlImgPlanningAbstract)
            ' The private settings field is set by reflection with one period per day, so both
            ' rentals fall in one slot.
            type.GetField("m_AppContext", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(planning, New ParametrageGeneral() With {.NbPeriodeInJour = 1})
            For Each methode In {"ChercheDoublonLocItemInSameDayCal1", "ChercheDoublonLocItemInSameDayCal2"}
                ' Both calendar checks are private and are invoked by reflection on the same
                ' worksite, each reading its own calendar's list.
                type.GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(planning, {chantier})
            Next
        End Using
        ' Two rentals of one item in one slot need one extra line in each calendar.
        Assert.Equal(1, chantier.ParamCal1.NbLigneSuppCauseDoublonLoc)
        Assert.Equal(1, chantier.ParamCal2.NbLigneSuppCauseDoublonLoc)
    End Sub

    <Fact>
    Public Sub APeriodWithoutRentalsFindsNoRentedItems()
        ' The planning and the reports fetch the item links of a period's rentals in one call
        ' (CtrlImgPlanningAbstract.ChargementLocations.vb, RapportHelper.vb); no rental, no link.
        EcritLocation("Location hors période")
        ' A rental exists in the database, yet an empty id list must return no links at all.
        Assert.Empty(ServiceFactory.CreateServiceLienItemAccessoireEvent().GetLienItemAccessoireEventListByListIdEvent(New List(Of Integer)))
    End Sub

    <Fact>
    Public Sub EquipmentToolTipShowsEachFlagOfTheItem()
        ' The yes/no grid of an equipment item's tooltip: each flag, set alone, changes the picture.
        Dim aucun = Dessin("DessineInfosDescriptifMatTP", New MaterielTP())
        For Each drapeau In {"PossibiliteChauffeur", "EquiperDeRangement", "Frigorifique", "Alimentaire", "Climatisation", "Chauffage",
                             "Homologuer", "EauChaude", "EauFroide", "TaudDeSoleil", "Demarreur"}
            Dim it As New MaterielTP()
            ' CallByName sets the flag named by the string to True, so one loop covers every flag.
            CallByName(it, drapeau, CallType.Let, True)
            ' The flag's name is the failure message, pointing at the flag that did not change the
            ' picture.
            Assert.False(aucun.SequenceEqual(Dessin("DessineInfosDescriptifMatTP", it)), drapeau)
        Next
    End Sub

    <Fact>
    Public Sub PropertyToolTipShowsItsBabyEquipment()
        ' A property with baby equipment and no balcony is drawn otherwise than one with neither.
        Assert.False(Dessin("DessineInfosDescriptifBienImmo", New BienImmobilier()).SequenceEqual(
                     Dessin("DessineInfosDescriptifBienImmo", New BienImmobilier() With {.EquipementBebeOK = True})))
    End Sub

    <Fact>
    Public Sub GenericItemToolTipShowsTheEighthFieldsOwnValue()
        ' Eight labelled fields; only the eighth value differs between the two items.
        Dim dessine = Function(huitieme As String) As Byte()
                          Dim it As New GenericItem() With {.Libelle = "Cabane de chantier", .Champ8Value = huitieme}
                          ' All eight labels are set; values 1 to 7 are fixed, so the eighth value
                          ' is the only difference between the two pictures.
                          For i = 1 To 8
                              CallByName(it, "Champ" & i & "Libelle", CallType.Let, "Champ " & i)
                              If i < 8 Then CallByName(it, "Champ" & i & "Value", CallType.Let, "valeur " & i)
                          Next
                          Using planning As New CtrlImgPlanningMensuelMulti(), image As New Bitmap(600, 400), g = Graphics.FromImage(image), police As New Font("Verdana", 8)
                              Dim e As New DrawToolTipEventArgs(g, Nothing, planning, New Rectangle(0, 0, 600, 400), "", Color.WhiteSmoke, Color.Black, police)
                              ' This block takes the item before the tooltip arguments, unlike the
                              ' blocks drawn by Dessin.
                              GetType(CtrlImgPlanningAbstract).GetMethod("RempliTootipWithGenericItem", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(planning, {it, New CtrlImgPlanningAbstract.PersoTooltipEventArgs(it, e)})
                              Using flux As New IO.MemoryStream()
                                  image.Save(flux, Imaging.ImageFormat.Bmp)
                                  Return flux.ToArray()
                              End Using
                          End Using
                      End Function
        ' Two different eighth values must give different bitmaps, so the eighth value is drawn.
        Assert.False(dessine("4 m²").SequenceEqual(dessine("9 m²")))
    End Sub

    ''' <summary>
    ''' The user's way through a list screen: Add with the fields typed and OK, reopen; Modify on
    ''' that row, reopen; Delete on that row answered Yes, reopen. Each reopen reads the database.
    ''' </summary>
    Friend Shared Sub Parcourir(Of T As Control)(ouvrir As Func(Of Control), afficher As Action(Of Control), colonne As String,
                                                 ajout As String(), modif As String(), Optional ajoute As Boolean = True)
        ' Each call opens a new list and refills it from the database, then reads the named column
        ' of every row's bound object.
        Dim libelles = Function() As List(Of String)
                           Dim liste = ouvrir()
                           afficher(liste)
                           Return Grille(liste).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(CallByName(r.DataBoundItem, colonne, CallType.Get))).ToList()
                       End Function
        ' The row count before adding is the base that the add and delete checks are measured
        ' against.
        Dim avant = libelles().Count
        If ajoute Then
            ' The click must open exactly one window, the FrmContainer the screen is typed into.
            Assert.Equal({"FrmContainer"}, Cliquer(ouvrir, afficher, "btnAjouter", Nothing, Saisir(Of T)(ajout)))
        Else
            avant -= 1
        End If
        ' The field arrays are name/value pairs, so index 1 is the value of the first field, the
        ' one the column shows.
        Assert.Contains(ajout(1), libelles())
        Assert.Equal(avant + 1, libelles().Count)

        ' Modify is clicked on the row showing the added value; the old value must then be gone
        ' from the list.
        Assert.Equal({"FrmContainer"}, Cliquer(ouvrir, afficher, "btnModifier", ajout(1), Saisir(Of T)(modif)))
        Assert.Contains(modif(1), libelles())
        Assert.DoesNotContain(ajout(1), libelles())

        Dim vues = Cliquer(ouvrir, afficher, "btnSupprimer", modif(1), Nothing)
        ' Delete shows only the confirmation, answered yes, after which the count is back to the
        ' starting value.
        Assert.Single(vues)
        Assert.StartsWith("Confirmez-vous la suppression", vues(0))
        Assert.DoesNotContain(modif(1), libelles())
        Assert.Equal(avant, libelles().Count)
    End Sub

    ''' <summary>Opens the list in a window, selects the row showing <paramref name="ligne"/>, clicks the button.</summary>
    Private Shared Function Cliquer(ouvrir As Func(Of Control), afficher As Action(Of Control), bouton As String, ligne As String, reponse As Action(Of Form)) As List(Of String)
        Dim liste = ouvrir()
        ' The list is hosted in a shown form as on screen, and the form is disposed when the
        ' click's windows are done.
        Using hote As New Form()
            liste.Dock = DockStyle.Fill
            hote.Controls.Add(liste)
            hote.Show()
            afficher(liste)
            Dim g = Grille(liste)
            If ligne IsNot Nothing Then
                g.ClearSelection()
                ' Single needs exactly one row with a cell whose formatted value equals the text;
                ' duplicate labels make it throw.
                g.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells.Cast(Of DataGridViewCell)().Any(Function(c) ligne.Equals(c.FormattedValue))).Selected = True
            End If
            ' The button is found by name at any depth; each window the click opens goes to the
            ' answer callback, and questions are answered yes.
            Return Fenetres.Suivre(AddressOf DirectCast(liste.Controls.Find(bouton, True)(0), Button).PerformClick, reponse, oui:=True)
        End Using
    End Function

    ''' <summary>Types the values into the named text boxes of the screen the window hosts, then OK.</summary>
    Friend Shared Function Saisir(Of T As Control)(champs As String()) As Action(Of Form)
        Return Sub(f)
                   ' The first control of type T anywhere in the window is the screen; its fields
                   ' are reached by name, private ones included.
                   Dim ecran = UiLibFormRulesTests.Tous(f).OfType(Of T)().First()
                   ' Values come in name/value pairs, hence the step of 2; an odd-length array
                   ' would run past its end.
                   For i = 0 To champs.Length - 1 Step 2
                       DirectCast(UiLibFormRulesTests.Membre(ecran, champs(i)), TextBox).Text = champs(i + 1)
                   Next
                   DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>The settings as the main window loads them at start (MDIPrincipal_Load, in
    ''' MDIPrincipal.ChargementEtConditionsGenerales.vb).</summary>
    Private Shared Function Contexte() As ParametrageGeneral
        ' Settings are loaded from the database for the id 0.
        Return New ParametrageGeneralHelper().GetAppContext(0)
    End Function

    ''' <summary>Worksite 1 is the default one every rental starts on (AddLocationFromMDI, in
    ''' MDIPrincipal.BarreOutils.vb).</summary>

    ''' <summary>A rental of next week on the default worksite, for a client, renting one item.</summary>
    Private Shared Function EcritLocation(libelle As String) As Location
        ' Each rental gets its own client, named after the rental, to bill.
        Dim idClient = ClientData.Insert(New Client() With {.Libelle = "Client de " & libelle, .TypeClient = 1})
        ' The rental runs from three to five days ahead, at 8:00 each day.
        Dim loc As New Location() With {.Libelle = libelle, .IdTypeEvenement = 1, .IdClientAFacturer = idClient, .IdChantier = 1,
            .DateDebut = Date.Today.AddDays(3).AddHours(8), .DateFin = Date.Today.AddDays(5).AddHours(8)}
        ' The id returned by Insert is put on the rental, since the links and the callers need it.
        loc.IdEvenement = LocationData.Insert(loc)
        ' An item of the 2018 kind, the group the delivery tree shows (ItemGroupTypeEnumTools.GetItemGroupTypes).
        Dim it As New Item() With {.Libelle = "Article de " & libelle, .IdItemGroup = ItemGroupTypeEnum.Item2018, .StockQty = 5}
        ItemData.Insert(it)
        ' The item screens put each new item on the default worksite (CtrlItemsGrid.vb:334).
        LienChantierItemData.Insert(New LienChantierItem() With {.IdChantier = 1, .IdItem = it.IdItem})
        ' Links the item to the rental with a quantity of one.
        LienItemAccessoireEventData.Insert(New LienItemAccessoireChantierEtapeEvent() With {.IdItem = it.IdItem, .IdEvenement = loc.IdEvenement, .QtyItemLouerInEvt = 1})
        Return loc
    End Function

    ''' <summary>The pixels of one block of an item's tooltip, drawn as the planning's RempliTootipWith... draws it.</summary>
    Private Shared Function Dessin(bloc As String, item As Object) As Byte()
        Using planning As New CtrlImgPlanningMensuelMulti(), image As New Bitmap(800, 500), g = Graphics.FromImage(image), police As New Font("Verdana", 8)
            Dim type = GetType(CtrlImgPlanningAbstract)
            ' The drawing code reads the private settings field, so default settings are set by
            ' reflection.
            type.GetField("m_AppContext", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(planning, New ParametrageGeneral())
            Dim e As New DrawToolTipEventArgs(g, Nothing, planning, New Rectangle(0, 0, 800, 500), "", Color.WhiteSmoke, Color.Black, police)
            ' The block is invoked by name with the tooltip arguments, the item, the font and the
            ' same two fixed values for every block.
            type.GetMethod(bloc, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(planning, {New CtrlImgPlanningAbstract.PersoTooltipEventArgs(item, e), item, police, 20, 1})
            Using flux As New IO.MemoryStream()
                ' The bitmap is saved as BMP bytes, so comparing the arrays compares pixels.
                image.Save(flux, Imaging.ImageFormat.Bmp)
                Return flux.ToArray()
            End Using
        End Using
    End Function

    Private Shared Function Grille(liste As Control) As DataGridView
        ' Finds the grid at any depth of the screen; with no control of that name, indexing the
        ' empty result throws.
        Return DirectCast(liste.Controls.Find("DataGridView1", True)(0), DataGridView)
    End Function

End Class
