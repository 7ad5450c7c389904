Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports Xunit

''' <summary>
''' The list/edit pairs of Outils > Configuration (invoicing settings' buttons, agencies, users),
''' each opened as CtrlParamFacturation / CtrlOngletParametrageGeneral open it, over the test
''' database: add, reopen, edit, reopen, delete, reopen (PlanningJobsTests.Parcourir); then the
''' edit screens' required fields.
''' </summary>
Public Class ConfigurationListsTests
    Implements IClassFixture(Of TestDatabase)

    <Fact>
    Public Sub PaymentModesAreAddedEditedAndDeletedFromTheirList()
        ' The arguments are a factory for the list screen, the action that refreshes it, a
        ' property name, then the add fields and the edit fields. Each field array alternates a
        ' control name with the text typed into it.
        PlanningJobsTests.Parcourir(Of CtrlModeReglement)(Function() New CtrlModeReglements() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlModeReglements).ShowModeReglements(), "Libelle",
                                  {"txtLibelle", "Virement", "txtLibelleCourt", "VIR"}, {"txtLibelle", "Virement SEPA"})
    End Sub

    <Fact>
    Public Sub PaymentModeAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        ' The grid is filled before the add, so that Lignes, which reads the grid's data source,
        ' finds the new row afterwards.
        Dim liste As New CtrlModeReglements() With {.AppContext = Contexte()}
        liste.ShowModeReglements()
        AjoutPendantCeluiDUnAutre(Of CtrlModeReglement)(liste, AddressOf liste.Ajouter, "fact2018_mode_reglement", "ID", {"txtLibelle", "Prélèvement", "txtLibelleCourt", "PRL"})
    End Sub

    <Fact>
    Public Sub VatRatesAreAddedEditedAndDeletedFromTheirList()
        ' The rate "5,5" is typed with a comma, so the thread culture is set to French for the
        ' screen to read it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        PlanningJobsTests.Parcourir(Of CtrlTauxTVA)(Function() New CtrlTauxTVAs() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlTauxTVAs).ShowTauxTVAs(), "Libelle",
                                  {"txtLibelle", "TVA réduite", "txtTaux", "5,5"}, {"txtLibelle", "TVA intermédiaire", "txtTaux", "10"})
    End Sub

    <Fact>
    Public Sub VatRateAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlTauxTVAs() With {.AppContext = Contexte()}
        liste.ShowTauxTVAs()
        AjoutPendantCeluiDUnAutre(Of CtrlTauxTVA)(liste, AddressOf liste.Ajouter, "fact2018_tva", "ID", {"txtLibelle", "TVA super réduite", "txtTaux", "2"})
    End Sub

    <Fact>
    Public Sub VatRatesAreListedWithTwoDecimals()
        ' The previous culture is kept and restored in Finally, so tests that run later on this
        ' thread see their own culture.
        Dim culture = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        Try
            Dim liste As New CtrlTauxTVAs() With {.AppContext = Contexte()}
            ' The list is placed in a shown form so that its grid is created and produces rows
            ' with formatted cell values.
            Using hote As New Form()
                hote.Controls.Add(liste)
                hote.Show()
                liste.ShowTauxTVAs()
                ' The rates the install stores, as decimal(18,4).
                Dim taux = DirectCast(UiLibFormRulesTests.Membre(liste, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow)().
                    Where(Function(r) DirectCast(r.DataBoundItem, TauxTVA).Id <= 3).Select(Function(r) CStr(r.Cells("colLibelleCourt").FormattedValue))
                ' Under fr-FR with two decimals, the stored 5.5 appears as "5,50" and 20 as
                ' "20,00".
                Assert.Equal({"20,00", "10,00", "5,50"}, taux)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub AccountsAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlCompteComptable)(Function() New CtrlCompteComptables() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlCompteComptables).ShowCompteComptables(), "Libelle",
                                  {"txtLibelle", "Ventes locations", "txtCodeComptable", "706100"}, {"txtLibelle", "Ventes prestations"})
    End Sub

    <Fact>
    Public Sub AccountAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlCompteComptables() With {.AppContext = Contexte()}
        liste.ShowCompteComptables()
        AjoutPendantCeluiDUnAutre(Of CtrlCompteComptable)(liste, AddressOf liste.Ajouter, "fact2018_compte", "ID", {"txtLibelle", "Ventes marchandises", "txtCodeComptable", "707000"})
    End Sub

    <Fact>
    Public Sub FamiliesAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlFamilleComptable)(Function() New CtrlFamilleComptables() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlFamilleComptables).ShowFamilleComptables(), "Libelle",
                                  {"txtLibelle", "Location outillage"}, {"txtLibelle", "Location véhicules"})
    End Sub

    <Fact>
    Public Sub FamilyAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlFamilleComptables() With {.AppContext = Contexte()}
        liste.ShowFamilleComptables()
        AjoutPendantCeluiDUnAutre(Of CtrlFamilleComptable)(liste, AddressOf liste.Ajouter, "fact2018_famille", "ID", {"txtLibelle", "Location échafaudages"})
    End Sub

    <Fact>
    Public Sub JournalsAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlJournalComptable)(Function() New CtrlJournalComptables() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlJournalComptables).ShowJournalComptables(), "Libelle",
                                  {"txtLibelle", "Journal des achats", "txtCodeJournal", "HA"}, {"txtLibelle", "Journal des opérations diverses"})
    End Sub

    <Fact>
    Public Sub JournalAddedWhileAnotherUserAddsOneKeepsItsOwnId()
        Dim liste As New CtrlJournalComptables() With {.AppContext = Contexte()}
        liste.ShowJournalComptables()
        AjoutPendantCeluiDUnAutre(Of CtrlJournalComptable)(liste, AddressOf liste.Ajouter, "fact2018_journal", "ID", {"txtLibelle", "Journal des ventes", "txtCodeJournal", "VT"})
    End Sub

    <Fact>
    Public Sub AgenciesAreAddedEditedAndDeletedFromTheirList()
        ' Each refresh of the agency list calls Performload and then ShowAgences, in that order.
        PlanningJobsTests.Parcourir(Of CtrlAgence)(Function() New CtrlAgences() With {.AppContext = Contexte()},
                                  Sub(l)
                                      DirectCast(l, CtrlAgences).Performload()
                                      DirectCast(l, CtrlAgences).ShowAgences()
                                  End Sub, "Libelle",
                                  {"txtLibelleAgence", "Agence de Lyon"}, {"txtLibelleAgence", "Agence de Villeurbanne"})
    End Sub

    <Fact>
    Public Sub UsersAreAddedEditedAndDeletedFromTheirList()
        ' The user list is built without an AppContext and is compared by Login. The add also
        ' types a password.
        PlanningJobsTests.Parcourir(Of CtrlUtilisateur)(Function() New CtrlUtilisateurs(),
                                  Sub(l) DirectCast(l, CtrlUtilisateurs).ShowUtilisateurs(), "Login",
                                  {"txtLogin", "jdupont", "txtNomPrenom", "Jean Dupont", "txtPassword", "secret"}, {"txtLogin", "jdupont2"})
    End Sub

    <Fact>
    Public Sub UserAddedThenDeletedFromTheSameListIsGone()
        Dim liste As New CtrlUtilisateurs()
        liste.ShowUtilisateurs()
        ' Suivre runs Ajouter and hands the windows it opens to the typing that Saisir prepares.
        Fenetres.Suivre(AddressOf liste.Ajouter, PlanningJobsTests.Saisir(Of CtrlUtilisateur)({"txtLogin", "pmartin", "txtNomPrenom", "Paul Martin", "txtPassword", "secret"}))
        ' The user just added is taken as the last row of the list's data source.
        Dim rangs = Lignes(liste)
        ' The delete runs through Suivre with oui:=True for the window it opens.
        Fenetres.Suivre(Sub() liste.Supprimer(DirectCast(rangs(rangs.Count - 1), Utilisateur)), oui:=True)
        ' The list is reloaded before the check, so the assertion sees the database state rather
        ' than the old rows.
        liste.ShowUtilisateurs()
        Assert.DoesNotContain("pmartin", Lignes(liste).Cast(Of Utilisateur)().Select(Function(u) u.Login))
        ' The list shows the users that have rights; the user's own row must be gone too.
        Using c As New MySql.Data.MySqlClient.MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base)
            ' The database is queried directly, because the list alone cannot show whether the
            ' user's own row was removed.
            c.Open()
            Assert.Equal(0L, CLng(New MySql.Data.MySqlClient.MySqlCommand("SELECT COUNT(*) FROM `user` WHERE LOGIN = 'pmartin'", c).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldsShowTheScreensMessagesAndSaveNothing()
        ' Each case is a fresh edit screen, the field left empty, and the exact ErrorProvider text
        ' expected, trailing space included. Only CtrlAgence is given an AppContext.
        For Each cas In {(CType(New CtrlModeReglement(), Control), "txtLibelle", "Le libellé est obligatoire "),
                         (CType(New CtrlModeReglement(), Control), "txtLibelleCourt", "Le libellé court est obligatoire "),
                         (CType(New CtrlTauxTVA(), Control), "txtLibelle", "Le libellé est obligatoire "),
                         (CType(New CtrlCompteComptable(), Control), "txtLibelle", "Le libellé est obligatoire "),
                         (CType(New CtrlFamilleComptable(), Control), "txtLibelle", "Le libellé est obligatoire "),
                         (CType(New CtrlJournalComptable(), Control), "txtLibelle", "Le libellé est obligatoire "),
                         (CType(New CtrlJournalComptable(), Control), "txtCodeJournal", "Le code journal est obligatoire "),
                         (CType(New CtrlAgence() With {.AppContext = Contexte()}, Control), "txtLibelleAgence", "Vous devez donner un nom à votre agence"),
                         (CType(New CtrlUtilisateur(), Control), "txtNomPrenom", "Le nom est obligatoire")}
            Dim ecran = cas.Item1
            ' Suivre shows the screen in a modal FrmContainer, and the second action clicks its OK
            ' button. The required-field check must keep ShowDialog from returning OK.
            Dim vues = Fenetres.Suivre(Sub()
                                           Using f As New FrmContainer(ecran)
                                               Assert.NotEqual(DialogResult.OK, f.ShowDialog())
                                           End Using
                                       End Sub,
                                       Sub(f) DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick())
            ' The error is read from the screen object after its window is disposed, on the same
            ' control that was left empty.
            Assert.Equal(cas.Item3, DirectCast(UiLibFormRulesTests.Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(UiLibFormRulesTests.Membre(ecran, cas.Item2)))
        Next
    End Sub

    ''' <summary>
    ''' Adds a row from the list, the fields typed and OK, while another user adds one to the same
    ''' table (InvoicingJobsTests.AjoutPendantCeluiDUnAutre): the list's new row must keep its own id.
    ''' </summary>
    Private Shared Sub AjoutPendantCeluiDUnAutre(Of T As Control)(liste As Control, ajouter As Action, table As String, cle As String, champs As String())
        ' The shared helper receives the table, its key column, and a function that performs the
        ' add from the list and returns the id the list shows for the new row.
        InvoicingJobsTests.AjoutPendantCeluiDUnAutre(table, cle,
            Function()
                Fenetres.Suivre(ajouter, PlanningJobsTests.Saisir(Of T)(champs))
                Dim rangs = Lignes(liste)
                ' The row types differ from one list to another, so Id is read late-bound with
                ' CallByName.
                Return CInt(CallByName(rangs(rangs.Count - 1), "Id", CallType.Get))
            End Function)
    End Sub

    ''' <summary>The rows a list screen shows: its grid's data source.</summary>
    Private Shared Function Lignes(liste As Control) As IList
        ' The grid's DataSource is cast to IList, so the rows returned are the bound business
        ' objects, not grid rows.
        Return DirectCast(DirectCast(UiLibFormRulesTests.Membre(liste, "DataGridView1"), DataGridView).DataSource, IList)
    End Function

    ''' <summary>The settings as the main window loads them at start (MDIPrincipal_Load, in
    ''' MDIPrincipal.ChargementEtConditionsGenerales.vb).</summary>
    Private Shared Function Contexte() As ParametrageGeneral
        ' GetAppContext is called with 0 to build the settings that the list and edit screens
        ' receive.
        Return New ParametrageGeneralHelper().GetAppContext(0)
    End Function
End Class
