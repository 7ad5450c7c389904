Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI
Imports galrarix.soltetia.UiLibForm
Imports Xunit

''' <summary>
''' Jobs of the Tools menu and tool bar, through the screens the main window opens,
''' over the test database.
''' </summary>
<Collection("UiLibForm")>
Public Class ToolsJobsTests

    <Fact>
    Public Sub ConfigurationSavedIsReadBackByTheNextLoad()
        ' What GereParametrageDepuisMDI (MDIPrincipal.BarreOutilsSupportLicence.vb) does: load, show, OK,
        ' update, save; the hours are typed as a French user has them.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' OuvreParametrage loads the settings from the database and shows them, so the values
        ' typed below overwrite what the screen read.
        Dim ecran = OuvreParametrage()
        ecran.CtrlParamFacturation1.txtNbHeureParJour.Text = "7.5"
        ' A new database holds no insurance label: the screen asks for one.
        DirectCast(Membre(ecran, "txtLibelleAssurance"), TextBox).Text = "Assurance casse"
        ' PerformOK returns True only when the screen's checks pass, so both typed values must be
        ' accepted here.
        Assert.True(ecran.PerformOK())
        ecran.UpdateAppContext()
        ' The helper saves the object the screen's own UpdateAppContext has just filled, so the
        ' typed values reach the database only when both calls run in this order.
        Call New ParametrageGeneralHelper().UpdateAppContext(ecran.AppContext)

        ' A second screen loads from the database afresh, so matching values prove the save and
        ' not the first screen's memory.
        Dim relu = OuvreParametrage()
        ' The text is converted with fr-FR still current on this thread.
        Assert.Equal(7.5D, CDec(relu.CtrlParamFacturation1.txtNbHeureParJour.Text))
        ' Without a licence the rate labels stay the code's own.
        Assert.Equal("Tarif A", relu.CtrlParamFacturation1.txtLibelleTarif1.Text)
        Assert.Equal("Assurance casse", DirectCast(Membre(relu, "txtLibelleAssurance"), TextBox).Text)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
    End Sub

    <Fact>
    Public Sub ConfigurationRefusesAnEmptyOrMalformedValue()
        Dim ecran = OuvreParametrage()
        Dim erreur = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider)
        ' Three faults at once: a required value left empty, a number with a trailing comma, and
        ' an empty rate label.
        ecran.CtrlParamFacturation1.txtNbHeureParJour.Text = ""
        ecran.CtrlParamFacturation1.txtNbJourSemaine.Text = "5,"
        ecran.CtrlParamFacturation1.txtLibelleTarif2.Text = ""
        ' One refusal does not stop the checks: each faulty box below carries its own message from
        ' the same ErrorProvider.
        Assert.False(ecran.PerformOK())
        Assert.Equal("Cette valeur est obligatoire", erreur.GetError(ecran.CtrlParamFacturation1.txtNbHeureParJour))
        Assert.Equal("Le format saisi est incorrect", erreur.GetError(ecran.CtrlParamFacturation1.txtNbJourSemaine))
        Assert.Equal("Vous devez saisir un libellé", erreur.GetError(ecran.CtrlParamFacturation1.txtLibelleTarif2))
    End Sub

    <Fact>
    Public Sub ConfigurationRefusesAnInvoiceCounterThatIsNoWholeNumber()
        Dim ecran = OuvreParametrage()
        Dim erreur = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider)
        ' Kept to show that the proforma counter gets back the value it was loaded with.
        Dim avant = ecran.CtrlParamFacturation1.txtCompteurFactureProforma.Text
        ' 99999999999 lies beyond 2147483647, the largest Integer, so neither counter can hold it
        ' as a whole number.
        ecran.CtrlParamFacturation1.txtCompteurFactureProforma.Text = "99999999999"
        ecran.CtrlParamFacturation1.txtCompteurTaille.Text = "99999999999"
        Assert.False(ecran.PerformOK())
        ' The two counters are refused differently: the proforma one has its old value put back,
        ' while the size one keeps the bad text and only gets the message.
        Assert.Equal("Le format est incorrect, l'ancienne valeur a été remise", erreur.GetError(ecran.CtrlParamFacturation1.txtCompteurFactureProforma))
        Assert.Equal(avant, ecran.CtrlParamFacturation1.txtCompteurFactureProforma.Text)
        Assert.Equal("Le format est incorrect", erreur.GetError(ecran.CtrlParamFacturation1.txtCompteurTaille))
    End Sub

    <Fact>
    Public Sub PublicHolidayAddedThroughItsScreenIsListed()
        Dim liste As New ctrlJourFeries
        liste.PerformLoad()
        liste.ShowJourFeries()
        ' Ajouter blocks on a modal FrmContainer; Suivre's timer finds that window and runs the
        ' reply on it while Ajouter waits.
        Dim vues = Fenetres.Suivre(AddressOf liste.Ajouter,
            Sub(f)
                ' Find with True searches all nested controls, not only the window's direct
                ' children.
                Dim ecran = DirectCast(f.Controls.Find("txtLibelle", True)(0), TextBox)
                DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                Assert.True(f.Visible) ' the empty label keeps the window open
                ecran.Text = "Noël"
                DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
            End Sub)
        ' Only the container is noted, so refusing the empty label showed no message box.
        Assert.Equal({"FrmContainer"}, vues)
        ' Read back through the service from the database, not from the list control.
        Assert.Contains(ServiceFactory.CreateServiceJourFerie().GetJourFerieList().Cast(Of JourFerie)(), Function(j) j.Libelle = "Noël")
    End Sub

    <Fact>
    Public Sub LicenceScreenShowsAWrongKeyAsNotValid()
        Dim installer = ServiceFactory.CreateServiceInstaller()
        ' A key of the right shape whose groups don't add up, expiring next year.
        Dim register As New UserRegister() With {.Licence = New UserLicence() With {.NumLicence = "123-45-678-901-23-456-789-01-234", .DateExpiration = Date.Today.AddYears(1)}}
        ' The register reaches the screen only through its AppContext, expiry date a year ahead
        ' included.
        Dim ecran As New CtrlSaisieKey With {.AppContext = New ParametrageGeneral() With {.CurrentUserRegister = register}}
        ecran.CurrentInstallerParam = New InstallerParam()
        ecran.PerformLoad()
        ecran.ShowLicence()
        ' The date still has a year left, yet the message reads not valid, so the key itself is
        ' judged.
        Assert.Equal("Votre licence n'est plus valide, merci de la renouveler.", DirectCast(Membre(ecran, "lblNbJourLicenceValide"), Label).Text)
        Assert.False(installer.GetAutaurisationPro(register))

        ' The key typed is stored as typed; it grants nothing.
        DirectCast(Membre(ecran, "txtLicence"), MaskedTextBox).Text = "123456789012345678901234"
        ecran.updateLicence()
        Assert.Equal("123-45-678-901-23-456-789-01-234", ecran.CurrentInstallerParam.Key)
        ' Copied into the register so that the same rights check judges the key the screen stored.
        register.Licence.NumLicence = ecran.CurrentInstallerParam.Key
        Assert.False(installer.GetAutaurisationPro(register))
    End Sub

    <Fact>
    Public Sub MailingScreensListTheDatabaseRows()
        Dim aide As New MailingHelper()
        aide.CreateListe(New MailingListe() With {.Libelle = "Clients fidèles"})
        aide.CreateSuscriber(New MailingSuscriber() With {.AdresseEmail = "abonne@exemple.test"})
        aide.CreateCampagne(New MailingCampagne() With {.Libelle = "Printemps"})
        Dim listes As New CtrlMailingListes
        listes.ShowListes()
        Dim abonnes As New CtrlMailingSuscribers
        abonnes.ShowSuscribers()
        Dim campagnes As New CtrlMailingCampagnes
        campagnes.ShowCampagnes()
        ' Each grid must hold exactly its one row, so the database held no other mailing rows;
        ' Grille reads the grid's DataSource rather than its cells.
        Assert.Equal({"Clients fidèles"}, Grille(listes).Cast(Of MailingListe)().Select(Function(l) l.Libelle))
        Assert.Equal({"abonne@exemple.test"}, Grille(abonnes).Cast(Of MailingSuscriber)().Select(Function(s) s.AdresseEmail))
        Assert.Equal({"Printemps"}, Grille(campagnes).Cast(Of MailingCampagne)().Select(Function(c) c.Libelle))
    End Sub

    <Fact>
    Public Sub SupportMailReachesTheSmtpStandIn()
        ' The request as the Assistance screen makes it (MDIPrincipal.ContactSupportFromMDI).
        Dim ecran As New CtrlMailBugTracking
        ecran.PerformLoad()
        DirectCast(Membre(ecran, "txtTitre"), TextBox).Text = "Planning vide"
        DirectCast(Membre(ecran, "txtDescriptif"), TextBox).Text = "Le planning ne s'affiche pas"
        DirectCast(Membre(ecran, "txtDemandeurEmail"), TextBox).Text = "demandeur@exemple.test"
        ' updateSuiviSoft copies the typed boxes into CurrentSuiviSoft, from which the mail's
        ' sender, subject and body are taken.
        ecran.updateSuiviSoft()
        Dim mail As New Email() With {.Expediteur = ecran.CurrentSuiviSoft.DemandeurEmail, .Sujet = ecran.CurrentSuiviSoft.Libelle, .Corps = ecran.CurrentSuiviSoft.Descriptif}
        mail.lstDestinataires.Add("contact@editeur-logiciel.example")

        ' The setting (App.config) sends it to this machine, where the stand-in keeps it.
        Assert.Equal("localhost", New ServeurSmtp().SmtpHost)
        Dim dossier = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "-smtp")
        Dim standIn = LanceSmtp(dossier)
        Try
            Assert.True(New EmailHelper().EnvoiEmail(mail, New ServeurSmtp()))
        Finally
            standIn.Kill()
        End Try
        ' The folder is shared with the follow-up list test and never emptied, so the newest .eml
        ' is taken as this send's.
        Dim recu = File.ReadAllText(Directory.GetFiles(dossier, "*.eml").OrderBy(Function(f) File.GetLastWriteTime(f)).Last())
        ' X-TLS and X-Envelope record that the session ran over TLS and which recipient the
        ' envelope named.
        Assert.Contains("X-TLS: True", recu)
        Assert.Contains("Subject: Planning vide", recu)
        Assert.Contains("X-Envelope: RCPT TO:<contact@editeur-logiciel.example>", recu)

        ' Without the stand-in, the send fails and says so.
        Assert.False(New EmailHelper().EnvoiEmail(mail, New ServeurSmtp()))
    End Sub

    ''' <summary>
    ''' The mail button of the follow-up list sends its report on a machine that lacks the file
    ''' it names as attachment.
    ''' </summary>
    <Fact>
    Public Sub FollowUpListMailIsSentWithoutItsAttachmentFile()
        Dim bouton = DirectCast(Membre(New CtrlSuiviSofts(), "btnMail"), Button)
        Dim dossier = Path.Combine(Path.GetTempPath(), TestDatabase.Base & "-smtp")
        Dim standIn = LanceSmtp(dossier)
        Try
            ' The only window met is the success message, so a missing attachment file neither
            ' stops the send nor raises an error box.
            Assert.Equal({"Message envoyé"}, Fenetres.Suivre(AddressOf bouton.PerformClick))
        Finally
            standIn.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the SMTP stand-in on port 2587, keeping its mails in the folder, and has Mono trust its
    ''' certificate: the login goes to the server only over TLS (README).
    ''' </summary>
    Private Shared Function LanceSmtp(dossier As String) As Process
        ' With UseShellExecute False, python3 starts directly, taking the script path, the mail
        ' folder and port 2587 as arguments.
        Dim standIn = Process.Start(New ProcessStartInfo("python3", $"""{Path.Combine(Racine, "stubs", "SmtpStandIn", "smtp_standin.py")}"" ""{dossier}"" 2587") With {.UseShellExecute = False})
        Threading.Thread.Sleep(2000)
        Process.Start("cert-sync", $"--user ""{Path.Combine(dossier, "cert.pem")}""").WaitForExit()
        Return standIn
    End Function

    Private Shared Function OuvreParametrage() As CtrlOngletParametrageGeneral
        Dim ecran As New CtrlOngletParametrageGeneral
        ecran.PerformLoad()
        ecran.ShowAppContext()
        Return ecran
    End Function

    Private Shared Function Grille(ecran As Control) As IEnumerable
        ' The grid is a designer member, so Membre reads it by name; its DataSource is whatever
        ' the Show method bound.
        Return DirectCast(DirectCast(Membre(ecran, "DataGridView1"), DataGridView).DataSource, IEnumerable)
    End Function

    Private Shared ReadOnly Property Racine As String
        Get
            ' Five levels up from the test output folder, the same root the other tests' file
            ' paths start from.
            Return Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", ".."))
        End Get
    End Property

    Private Shared Function Membre(o As Object, nom As String) As Object
        ' A property is tried first, then a field; for an unknown name GetField returns Nothing
        ' and the call fails with a NullReferenceException.
        Dim p = o.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o))
    End Function
End Class
