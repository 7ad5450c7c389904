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
        PlanningJobsTests.Parcourir(Of CtrlModeReglement)(Function() New CtrlModeReglements() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlModeReglements).ShowModeReglements(), "Libelle",
                                  {"txtLibelle", "Virement", "txtLibelleCourt", "VIR"}, {"txtLibelle", "Virement SEPA"})
    End Sub

    <Fact>
    Public Sub VatRatesAreAddedEditedAndDeletedFromTheirList()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        PlanningJobsTests.Parcourir(Of CtrlTauxTVA)(Function() New CtrlTauxTVAs() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlTauxTVAs).ShowTauxTVAs(), "Libelle",
                                  {"txtLibelle", "TVA réduite", "txtTaux", "5,5"}, {"txtLibelle", "TVA intermédiaire", "txtTaux", "10"})
    End Sub

    <Fact>
    Public Sub VatRatesAreListedWithTwoDecimals()
        Dim culture = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        Try
            Dim liste As New CtrlTauxTVAs() With {.AppContext = Contexte()}
            Using hote As New Form()
                hote.Controls.Add(liste)
                hote.Show()
                liste.ShowTauxTVAs()
                ' The rates the install stores, as decimal(18,4).
                Dim taux = DirectCast(UiLibFormRulesTests.Membre(liste, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow)().
                    Where(Function(r) DirectCast(r.DataBoundItem, TauxTVA).Id <= 3).Select(Function(r) CStr(r.Cells("colLibelleCourt").FormattedValue))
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
    Public Sub FamiliesAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlFamilleComptable)(Function() New CtrlFamilleComptables() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlFamilleComptables).ShowFamilleComptables(), "Libelle",
                                  {"txtLibelle", "Location outillage"}, {"txtLibelle", "Location véhicules"})
    End Sub

    <Fact>
    Public Sub JournalsAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlJournalComptable)(Function() New CtrlJournalComptables() With {.AppContext = Contexte()},
                                  Sub(l) DirectCast(l, CtrlJournalComptables).ShowJournalComptables(), "Libelle",
                                  {"txtLibelle", "Journal des achats", "txtCodeJournal", "HA"}, {"txtLibelle", "Journal des opérations diverses"})
    End Sub

    <Fact>
    Public Sub AgenciesAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlAgence)(Function() New CtrlAgences() With {.AppContext = Contexte()},
                                  Sub(l)
                                      DirectCast(l, CtrlAgences).Performload()
                                      DirectCast(l, CtrlAgences).ShowAgences()
                                  End Sub, "Libelle",
                                  {"txtLibelleAgence", "Agence de Lyon"}, {"txtLibelleAgence", "Agence de Villeurbanne"})
    End Sub

    <Fact>
    Public Sub UsersAreAddedEditedAndDeletedFromTheirList()
        PlanningJobsTests.Parcourir(Of CtrlUtilisateur)(Function() New CtrlUtilisateurs(),
                                  Sub(l) DirectCast(l, CtrlUtilisateurs).ShowUtilisateurs(), "Login",
                                  {"txtLogin", "jdupont", "txtNomPrenom", "Jean Dupont", "txtPassword", "secret"}, {"txtLogin", "jdupont2"})
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldsShowTheScreensMessagesAndSaveNothing()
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
            Dim vues = Fenetres.Suivre(Sub()
                                           Using f As New FrmContainer(ecran)
                                               Assert.NotEqual(DialogResult.OK, f.ShowDialog())
                                           End Using
                                       End Sub,
                                       Sub(f) DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick())
            Assert.Equal(cas.Item3, DirectCast(UiLibFormRulesTests.Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(UiLibFormRulesTests.Membre(ecran, cas.Item2)))
        Next
    End Sub

    ''' <summary>The settings as the main window loads them at start (MDIPrincipal_Load, in
    ''' MDIPrincipal.ChargementEtConditionsGenerales.vb).</summary>
    Private Shared Function Contexte() As ParametrageGeneral
        Return New ParametrageGeneralHelper().GetAppContext(0)
    End Function
End Class
