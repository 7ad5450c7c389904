Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI
Imports galrarix.soltetia.UiLibForm
Imports Xunit

''' <summary>
''' Jobs of the Items menu, each through its screen as MDIPrincipal opens it, over the
''' test database: generic items (CtrlItemsGrid group 1), equipment and property (groups 2 and 3),
''' accessories, locations of items.
''' </summary>
<Collection("UiLibForm")>
Public Class ItemsJobsTests

    ''' <summary>
    ''' Text that an edit screen sets on its label field when the label is empty; Valider returns it
    ''' for the empty-label cases below.
    ''' </summary>
    Private Const Requis As String = "Le libellé est obligatoire"

    <Fact>
    Public Sub GenericItemIsAddedEditedAndDeletedFromItsList()
        ' One helper gives every context in this test: one read before the generic label is
        ' configured and one read after.
        Dim helper As New ParametrageGeneralHelper()
        ' Without its settings (Outils > Configuration) the add shows the setup message only.
        Dim vues = Fenetres.Suivre(AddressOf Grille(helper.GetAppContext(0)).Ajouter)
        ' Before the label configuration exists, the add raises only the setup message and no
        ' editor window.
        Assert.Single(vues)
        Assert.StartsWith("Pour utiliser l'élément générique il est necessaire de le configuré.", vues(0))
        ' Saving a label with IdConfig 1 gives the add the setup it asked for, so later adds open
        ' the editor.
        ServiceFactory.CreateServiceGenericItemLibelle().InsertGenericItemLibelle(New GenericItemLibelle() With {.IdConfig = 1, .NomGenericItem = "Tentes"})
        ' The context is read again after the configuration is saved, and all the lists below
        ' share it.
        Dim ctx = helper.GetAppContext(0)
        ' Rows the test database already holds in group 1 serve as the baseline, so later checks
        ' compare against them and not against fixed contents.
        Dim avant = Lignes(Grille(ctx), "colLibelleItem")

        ' An empty label keeps the editor open with the screen's message and saves nothing.
        Dim message As String = Nothing
        ' Valider returns the field's error only while the editor is still visible, so a non-null
        ' message shows that OK was refused and the window stayed open.
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf Grille(ctx).Ajouter, Sub(f) message = Valider(f, "txtLibelle", "")))
        Assert.Equal(Requis, message)
        ' A freshly loaded grid still matches the baseline, so the refused entry was not saved.
        Assert.Equal(avant, Lignes(Grille(ctx), "colLibelleItem"))

        ' Each call to Grille builds and loads a new list, so every check reads the rows back from
        ' the database and not from a cached control.
        Fenetres.Suivre(AddressOf Grille(ctx).Ajouter, Sub(f) Valider(f, "txtLibelle", "Tente 3x3"))
        ' The list is shown on a host form so its grid behaves as on screen; the Using block
        ' disposes that host.
        Using hote = Montrer(Grille(ctx))
            Dim grille = DirectCast(hote.Controls(0), CtrlItemsGrid)
            ' The new label is expected after the existing rows, which assumes the grid lists
            ' items in insertion order.
            Assert.Equal(avant.Append("Tente 3x3"), Lignes(grille, "colLibelleItem"))
            Choisir(grille, "Tente 3x3")
            ' Modifier edits the row that Choisir made current, so the rename goes to "Tente 3x3".
            Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf grille.Modifier, Sub(f) Valider(f, "txtLibelle", "Tente 4x4")))
        End Using
        Using hote = Montrer(Grille(ctx))
            Dim grille = DirectCast(hote.Controls(0), CtrlItemsGrid)
            Assert.Equal(avant.Append("Tente 4x4"), Lignes(grille, "colLibelleItem"))
            Choisir(grille, "Tente 4x4")
            ' With oui:=True the confirmation is answered yes, and its text quotes the chosen
            ' label.
            Assert.Equal({"Confirmez-vous la suppression de l'élément (Tente 4x4)?"}, Fenetres.Suivre(AddressOf grille.Supprimer, oui:=True))
        End Using
        ' Deleting brings the list back to the baseline rows.
        Assert.Equal(avant, Lignes(Grille(ctx), "colLibelleItem"))
        ' The service count equals the baseline row count, so the group-1 grid shows every generic
        ' item the service returns.
        Assert.Equal(avant.Length, ServiceFactory.CreateServiceGenericItem().GetGenericItemList().Count)
    End Sub

    <Fact>
    Public Sub ItemKeptByAnsweringNoKeepsItsWorksiteLink()
        ' InsertGenericItem returns the new item's id, which the worksite link and the final check
        ' both use.
        Dim id = ServiceFactory.CreateServiceGenericItem().InsertGenericItem(New GenericItem() With {.Libelle = "Remorque", .IdItemGroup = 1})
        ' Links the item to worksite 1, so the test can check whether the link survives a delete
        ' that is declined.
        ServiceFactory.CreateServiceChantier().InsertLienChantierItem(New LienChantierItem() With {.IdChantier = 1, .IdItem = id})
        Using hote = Montrer(Grille(New ParametrageGeneralHelper().GetAppContext(0)))
            Dim grille = DirectCast(hote.Controls(0), CtrlItemsGrid)
            Choisir(grille, "Remorque")
            ' oui is not passed here, so the confirmation is not answered yes and the item is
            ' kept.
            Assert.Equal({"Confirmez-vous la suppression de l'élément (Remorque)?"}, Fenetres.Suivre(AddressOf grille.Supprimer))
        End Using
        ' Exactly one link remains for the item, so declining the delete left the worksite link in
        ' place.
        Assert.Single(ServiceFactory.CreateServiceChantier().GetLienChantierItemListByIdItem(id))
    End Sub

    <Fact>
    Public Sub AccessoryIsAddedEditedAndDeletedFromItsList()
        Dim message As String = Nothing
        ' Accessoires() builds a fresh list on each call, just as Grille does for items.
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf Accessoires().Ajouter, Sub(f) message = Valider(f, "txtLibelle", "")))
        Assert.Equal(Requis, message)
        ' The check assumes the test database starts with no accessory, so any saved row would
        ' show up here.
        Assert.Empty(ServiceFactory.CreateServiceAccessoire().GetAccessoireList())

        Fenetres.Suivre(AddressOf Accessoires().Ajouter, Sub(f) Valider(f, "txtLibelle", "Rallonge"))
        Using hote = Montrer(Accessoires())
            ' Lignes reads the default "colLibelle" column, which the accessory grid uses in place
            ' of "colLibelleItem".
            Assert.Equal({"Rallonge"}, Lignes(hote.Controls(0)))
            ' No row is chosen first: modify acts on the row the shown grid selects, which is its
            ' only row.
            Fenetres.Suivre(AddressOf Bouton(hote, "btnModifier").PerformClick, Sub(f) Valider(f, "txtLibelle", "Rallonge 25 m"))
        End Using
        Using hote = Montrer(Accessoires())
            Assert.Equal({"Rallonge 25 m"}, Lignes(hote.Controls(0)))
            Fenetres.Suivre(AddressOf Bouton(hote, "btnSupprimer").PerformClick, oui:=True)
        End Using
        ' Lignes shows the unhosted list itself before reading it, so the grid's rows exist when
        ' they are read.
        Assert.Empty(Lignes(Accessoires()))
    End Sub

    <Fact>
    Public Sub ItemLocationsOfferTheSeededAgencyAndActOnTheirOwnRow()
        ' No agency is added: the fresh database's own "Agence principale" must be offered.
        ServiceFactory.CreateServiceGenericItem().InsertGenericItem(New GenericItem() With {.Libelle = "Groupe électrogène", .IdItemGroup = 1})
        ' The context is read after the item is inserted, and the locations screen loads with it.
        Dim ctx = New ParametrageGeneralHelper().GetAppContext(0)
        Dim agences As String() = Nothing
        ' Both adds, the edit and the delete run in this one shown screen, so the row positions
        ' used below refer to it.
        Using hote = Montrer(Emplacements(ctx))
            Dim ecran = DirectCast(hote.Controls(0), CtrlItemEmplacements)
            Fenetres.Suivre(AddressOf ecran.Ajouter,
                            Sub(f)
                                ' The agency picker is a composite control whose inner ComboBox is
                                ' named "cbo"; both are found by searching nested children.
                                Dim cbo = DirectCast(f.Controls.Find("CboAgence1", True)(0).Controls.Find("cbo", True)(0), ComboBox)
                                ' GetItemText turns each entry into the text the user sees, so the
                                ' check compares agency names and not bound objects.
                                agences = cbo.Items.Cast(Of Object)().Select(Function(a) cbo.GetItemText(a)).ToArray()
                                ' The agencies are captured before OK, while the editor is still
                                ' open.
                                Valider(f, "txtRemarque", "Au dépôt")
                            End Sub)
            ' This second location is the one the later steps edit and then delete.
            Fenetres.Suivre(AddressOf ecran.Ajouter, Sub(f) Valider(f, "txtRemarque", "Sur chantier"))
            ' The second location, just added in this same screen, is edited and then deleted.
            Dim grille = DirectCast(ecran.Controls.Find("DataGridView1", True)(0), DataGridView)
            ' Rows(1) is the second location, "Sur chantier", assuming the grid keeps insertion
            ' order; making a cell current selects its row for modify and delete.
            grille.CurrentCell = grille.Rows(1).Cells("colRemarque")
            ' The rename to "Déplacé" is applied to that second row and then deleted, so it never
            ' shows in the final list.
            Fenetres.Suivre(AddressOf Bouton(hote, "btnModifier").PerformClick, Sub(f) Valider(f, "txtRemarque", "Déplacé"))
            Fenetres.Suivre(AddressOf Bouton(hote, "btnSupprimer").PerformClick, oui:=True)
        End Using
        ' The seeded agency name was offered even though the test added none.
        Assert.Contains("Agence principale", agences)
        Dim restes = ServiceFactory.CreateServiceItem().GetItemEmplacementList(True)
        ' Only the first location survives, which shows that edit and delete acted on the row made
        ' current and not on the first row.
        Assert.Equal({"Au dépôt"}, restes.Select(Function(l) l.Remarque).ToArray())
        ' The surviving location holds agency id 1, the value the saved "Au dépôt" location
        ' carries.
        Assert.Equal(1, restes(0).IdAgence)
    End Sub

    <Fact>
    Public Sub EquipmentPropertyAndItems2018MenusListTheirRowsAndDeleteThem()
        ' Groups 2 and 3 are the equipment and property lists, so each insert should appear only
        ' in its own menu.
        ServiceFactory.CreateServiceMaterielTP().InsertMaterielTP(New MaterielTP() With {.Libelle = "Mini-pelle", .IdItemGroup = 2})
        ServiceFactory.CreateServiceBienImmobilier().InsertBienImmobilier(New BienImmobilier() With {.Libelle = "Studio gare", .IdItemGroup = 3})
        ' What CtrlItemsGrid.AjouteItem2018 saves once the WPF CtrlItem2018 is accepted.
        ServiceFactory.CreateServiceItem2018().InsertItem2018(New Item2018() With {.Libelle = "Nacelle 12 m", .IdItemGroup = 5})
        Dim ctx = New ParametrageGeneralHelper().GetAppContext(0)
        ' The main window is built but never shown; its menu items are only clicked.
        Dim fenetre As New MDIPrincipal() With {.AppContext = ctx}
        ' Each Items menu opens its list, and closing it (Fermer) ends without an error message.
        Dim vus As New Dictionary(Of String, String())
        For Each menu In {"MaterielTPToolStripMenuItem", "ImmobilierToolStripMenuItem", "GenericItemToolStripMenuItem", "ElementALouerMenuItem"}
            ' The menu items are non-public instance properties of MDIPrincipal, read here through
            ' reflection.
            Dim item = DirectCast(GetType(MDIPrincipal).GetProperty(menu, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(fenetre), ToolStripItem)
            ' Each click must raise only the FrmContainer list; the callback saves its label
            ' column under the menu's name before the window is left.
            Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf item.PerformClick, Sub(f) vus(menu) = Lignes(f, "colLibelleItem")))
        Next
        Assert.Contains("Mini-pelle", vus("MaterielTPToolStripMenuItem"))
        Assert.Contains("Studio gare", vus("ImmobilierToolStripMenuItem"))
        ' Group filtering keeps the property row out of the equipment list.
        Assert.DoesNotContain("Studio gare", vus("MaterielTPToolStripMenuItem"))
        ' The items-to-rent menu lists only the Item2018 row inserted above.
        Assert.Equal({"Nacelle 12 m"}, vus("ElementALouerMenuItem"))

        ' Their edit screens are WPF or host it (followed through the code); deleting is the list's own.
        For Each ligne In {(2, "Mini-pelle"), (3, "Studio gare"), (5, "Nacelle 12 m")}
            ' Each tuple pairs a group id with the label that was inserted into that group.
            Using hote = Montrer(Grille(ctx, ligne.Item1))
                Dim liste = DirectCast(hote.Controls(0), CtrlItemsGrid)
                Choisir(liste, ligne.Item2)
                ' The expected confirmation is built from the same text as the single-item cases,
                ' with the label in parentheses.
                Assert.Equal({String.Format("Confirmez-vous la suppression de l'élément ({0})?", ligne.Item2)}, Fenetres.Suivre(AddressOf liste.Supprimer, oui:=True))
                ' A freshly loaded grid of the same group no longer holds the label.
                Assert.DoesNotContain(ligne.Item2, Lignes(Grille(ctx, ligne.Item1), "colLibelleItem"))
            End Using
        Next
        ' Both service lists end empty, assuming the test database held nothing in them
        ' beforehand.
        Assert.Empty(ServiceFactory.CreateServiceMaterielTP().GetMaterielTPList())
        Assert.Empty(ServiceFactory.CreateServiceItem2018().GetItem2018List(0))
    End Sub

    <Fact>
    Public Sub Item2018WithoutActivityKeepsItsGroupWhenReadAndSavedBack()
        ' What CtrlItem2018 loads and saves for an item that has no activity type.
        Dim svc = ServiceFactory.CreateServiceItem2018()
        Dim nouvel As New Item2018() With {.Libelle = "Échafaudage", .IdItemGroup = 5}
        svc.InsertItem2018(nouvel)
        ' The read goes through the IdItem that the insert filled on nouvel.
        Dim lu = svc.GetItem2018ByIdItem(nouvel.IdItem)
        Try
            ' 5S is a Short literal, matching the Short group ids that Grille takes.
            Assert.Equal(5S, lu.IdItemGroup)
            svc.UpdateItem2018(lu)
            Assert.Contains(svc.GetItem2018List(0), Function(i) i.IdItem = nouvel.IdItem AndAlso i.IdItemGroup = 5)
        Finally
            ' Deleting in Finally keeps this item out of later tests, such as the eight-item
            ' count, even when an assert fails.
            svc.DeleteItem2018(lu)
        End Try
    End Sub

    <Fact>
    Public Sub RateTypedWithADotKeepsItsValueUnderAnEnglishCulture()
        ' The rate grid of the equipment screen (CtrlMaterielTPTab3), on a machine set to English.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under en-US the dot is the decimal separator, so "12.5" must parse as twelve and a half.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Dim grille As New CtrlItemTarifMulti()
            ' Membre reaches the non-public text box by name, so the text is typed as a user
            ' would.
            DirectCast(UiLibFormRulesTests.Membre(grille, "txtTarifDemiH_A"), TextBox).Text = "12.5"
            Assert.True(grille.CheckFormatTarif())
            Assert.Equal(12.5D, grille.GetTarifDemiH_A())
        Finally
            ' The saved culture is put back in Finally so that other tests running on this thread
            ' keep it.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub LocationsOfAnAgencyAreTheManualOnesOnly()
        ' As CtrlItemEmplacement saves a location, and as EvenementHelper records the return of a rental.
        Dim svc = ServiceFactory.CreateServiceItem()
        ' Both locations share agency, item and date, so only TypeCreation and the remark set them
        ' apart.
        Dim manuel As New ItemEmplacement() With {.IdAgence = 1, .IdItem = 1, .TypeCreation = ItemEmplacementTypeEnum.Retour_manuel, .DateAffectation = Date.Today, .Remarque = "Posé à la main"}
        Dim auto As New ItemEmplacement() With {.IdAgence = 1, .IdItem = 1, .TypeCreation = ItemEmplacementTypeEnum.Retour_auto, .DateAffectation = Date.Today, .Remarque = "Retour de location"}
        manuel.Id = svc.InsertEmplacement(manuel)
        auto.Id = svc.InsertEmplacement(auto)
        Try
            ' Listing by agency 1 returns the manual location and leaves out the automatic return.
            Dim remarques = svc.GetItemEmplacementListByIdAgence(1).Select(Function(l) l.Remarque).ToArray()
            Assert.Contains("Posé à la main", remarques)
            Assert.DoesNotContain("Retour de location", remarques)
        Finally
            ' Both locations are deleted by the ids returned from InsertEmplacement.
            svc.DeleteEmplacement(manuel)
            svc.DeleteEmplacement(auto)
        End Try
    End Sub

    <Fact>
    Public Sub FreeVersionRefusesTheNinthItem()
        Dim svc = ServiceFactory.CreateServiceItem()
        Dim ajoutes As New List(Of GenericItem)
        Try
            ' Adds labels "Lot 0", "Lot 1" and so on until eight items exist; when the database
            ' already holds eight or more, none are added.
            While svc.GetItemList(0).Count < 8
                Dim g As New GenericItem() With {.Libelle = "Lot " & ajoutes.Count, .IdItemGroup = 1}
                ServiceFactory.CreateServiceGenericItem().InsertGenericItem(g)
                ajoutes.Add(g)
            End While
            Dim ctx = New ParametrageGeneralHelper().GetAppContext(0)
            ' With eight items, the add raises only the free-version limit message and no editor.
            Assert.Equal({"Nombre maximum d'élément autorisé par la version gratuite atteint."}, Fenetres.Suivre(AddressOf Grille(ctx).Ajouter))
            ' The count stays at eight, so the refused add saved nothing.
            Assert.Equal(8, svc.GetItemList(0).Count)
        Finally
            ' Only the items this test added are deleted; items that were already there stay.
            ajoutes.ForEach(Sub(g) ServiceFactory.CreateServiceGenericItem().DeleteGenericItem(g))
        End Try
    End Sub

    <Fact>
    Public Sub GenericItemWithALeaseAmountThatIsNoNumberIsRefused()
        ' The edit screen is used on its own, without a window, and PerformOK validates it
        ' directly.
        Dim ecran As New CtrlGenericItem
        ecran.Controls.Find("txtLibelle", True)(0).Text = "Tente 3x3"
        Dim loyer = ecran.Controls.Find("txt1erLoyer", True)(0)
        loyer.Text = "douze"
        ' A lease amount that is not a number makes PerformOK return False even though the label
        ' is filled.
        Assert.False(ecran.PerformOK())
        ' The error is read from the screen's ErrorProvider for that one field.
        Assert.Equal("Le format saisi est incorrect", ErreurDe(loyer))
    End Sub

    <Fact>
    Public Sub GenericItemWithARateThatIsNoNumberIsRefused()
        Dim ecran As New CtrlGenericItem
        ecran.Controls.Find("txtLibelle", True)(0).Text = "Tente 3x3"
        ' With the label filled, the text rate alone is enough to make PerformOK return False.
        ecran.Controls.Find("TxtTarifJ_A", True)(0).Text = "douze"
        Assert.False(ecran.PerformOK())
    End Sub

    <Fact>
    Public Sub LocationWithoutAgencyOrItemIsRefused()
        ' With no agency or item to pick, both lists stay empty and OK keeps the window open.
        Dim ecran As New CtrlItemEmplacement()
        ' A new screen has no agency or item chosen, so OK is refused.
        Assert.False(ecran.PerformOK())
        ' Each of the two pickers carries the same required-field error.
        Assert.Equal({"Cet élément est obligatoire", "Cet élément est obligatoire"}, {ErreurDe(ecran.Controls.Find("CboAgence1", True)(0)), ErreurDe(ecran.Controls.Find("CboItems1", True)(0))})
    End Sub

    <Fact>
    Public Sub AttributeGroupsAndDefaultAttributesTheWpfScreensSaveAreReadBack()
        ' CtrlObjetAttributGroupes and CtrlObjetAttributs are WPF: their saves go through this service.
        Dim svc = ServiceFactory.CreateServiceObjetAttribut()
        Dim groupe As New ObjetAttributGroupe() With {.Libelle = "Moteur", .Description = "Motorisation"}
        ' The insert returns the new group's id, which is stored back on the object so that
        ' updates and deletes target the same row.
        groupe.IdGroupe = svc.InsertGroupeAttribut(groupe)
        Dim attribut As New ObjetAttribut() With {.IdGroupeAttribut = groupe.IdGroupe, .Libelle = "Puissance", .Valeur = "15 kW"}
        ' The attribute points at the group just created through IdGroupeAttribut.
        attribut.IdAttribut = svc.InsertObjetAttributBase(attribut)
        ' The ids come back on a fresh database too, where no item carries an attribute yet.
        Assert.True(groupe.IdGroupe > 0 AndAlso attribut.IdAttribut > 0)
        groupe.Libelle = "Moteur thermique"
        svc.UpdateGroupeAttribut(groupe)
        ' Reading the group by id confirms the update saved the new label.
        Assert.Equal("Moteur thermique", svc.GetGroupeAttributByIdGroupe(groupe.IdGroupe).Libelle)
        Dim relu = svc.GetObjetAttributBaseByIdAttribut(attribut.IdAttribut)
        Assert.Equal({"Puissance", "15 kW"}, {relu.Libelle, relu.Valeur})
        ' The attribute read back still points at its group.
        Assert.Equal(groupe.IdGroupe, relu.IdGroupeAttribut)
        ' The attribute is deleted before its group.
        svc.DeleteObjetAttributBase(attribut)
        svc.DeleteGroupeAttribut(groupe)
        ' Neither list returns the deleted ids afterwards.
        Assert.DoesNotContain(svc.GetGroupeAttributList(), Function(g) g.IdGroupe = groupe.IdGroupe)
        Assert.DoesNotContain(svc.GetObjetAttributBaseList(), Function(a) a.IdAttribut = attribut.IdAttribut)
    End Sub

    ''' <summary>As MDIPrincipal.GereItemGenericDepuisMDI (and the other groups' menus) open the list.</summary>
    Private Shared Function Grille(ctx As ParametrageGeneral, Optional groupe As Short = 1) As CtrlItemsGrid
        ' The context is set before PerformLoad; the group is then stored on the control and
        ' passed to ShowItemsByGroupItem.
        Dim g As New CtrlItemsGrid
        g.AppContext = ctx
        g.PerformLoad()
        g.IdGroupeItem = groupe
        g.ShowItemsByGroupItem(groupe)
        Return g
    End Function

    ''' <summary>As MDIPrincipal.GereAccessoiresDepuisMDI opens the list.</summary>
    Private Shared Function Accessoires() As CtrlAccessoires
        ' The accessory list is given an empty ParametrageGeneral, not a helper context.
        Dim a As New CtrlAccessoires With {.AppContext = New ParametrageGeneral()}
        a.ShowAccessoires()
        Return a
    End Function

    ''' <summary>As the Emplacements menu (MDIPrincipal.Menus.vb) opens the list.</summary>
    Private Shared Function Emplacements(ctx As ParametrageGeneral) As CtrlItemEmplacements
        Dim e As New CtrlItemEmplacements With {.AppContext = ctx}
        e.Performload()
        e.ShowItemEmplacements()
        Return e
    End Function

    ''' <summary>Shown in a window, so the grid's first row is selected as a user sees it.</summary>
    Private Shared Function Montrer(ecran As Control) As Form
        ' The host form is returned to the caller, which disposes it; Lignes does not keep the
        ' form it creates.
        Dim f As New Form()
        f.Controls.Add(ecran)
        f.Show()
        Return f
    End Function

    Private Shared Function Bouton(hote As Form, nom As String) As Button
        ' Find searches all nested controls; a missing name throws on the (0) index.
        Return DirectCast(hote.Controls.Find(nom, True)(0), Button)
    End Function

    Private Shared Function Lignes(ecran As Control, Optional colonne As String = "colLibelle") As String()
        ' A control not on any form is shown on a new one first, so that its grid builds its rows
        ' before they are read.
        If ecran.FindForm() Is Nothing Then Montrer(ecran)
        Dim grille = DirectCast(ecran.Controls.Find("DataGridView1", True)(0), DataGridView)
        ' FormattedValue gives each cell's text as displayed, one string per grid row.
        Return grille.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(colonne).FormattedValue)).ToArray()
    End Function

    ''' <summary>Clicks the row of the grid that shows this label.</summary>
    Private Shared Sub Choisir(ecran As CtrlItemsGrid, libelle As String)
        Dim grille = DirectCast(ecran.Controls.Find("DataGridView1", True)(0), DataGridView)
        ' Matches on the cell's Value; First throws when no row has the label.
        grille.CurrentCell = grille.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("colLibelleItem").Value) = libelle).Cells("colLibelleItem")
    End Sub

    ''' <summary>Types the text in the edit window, presses OK and returns the error shown on the field.</summary>
    Private Shared Function Valider(f As Form, champ As String, texte As String) As String
        Dim boite = f.Controls.Find(champ, True)(0)
        boite.Text = texte
        DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
        ' A form still visible after OK means validation refused the entry, so the field's error
        ' is returned; a closed form returns Nothing.
        Return If(f.Visible, ErreurDe(boite), Nothing)
    End Function

    Private Shared Function ErreurDe(c As Control) As String
        Dim ecran = c.Parent
        ' Walks up the parents to the first IContainable screen, which owns the ErrorProvider; a
        ' control with no such ancestor reaches Nothing and fails on its Parent.
        While TypeOf ecran IsNot IContainable
            ecran = ecran.Parent
        End While
        ' ErrorProvider1 is read through reflection as a non-public instance property of that
        ' screen.
        Dim fournisseur = ecran.GetType().GetProperty("ErrorProvider1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return DirectCast(fournisseur.GetValue(ecran), ErrorProvider).GetError(c)
    End Function

End Class
