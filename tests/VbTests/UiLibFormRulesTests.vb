Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports Xunit

''' <summary>
''' The screens of 008 rewrite the settings file and fill the test database: they run alone,
''' after the other classes, over one database of their own.
''' </summary>
<CollectionDefinition("UiLibForm", DisableParallelization:=True)>
Public Class UiLibFormCollection
    Implements ICollectionFixture(Of TestDatabase)
End Class

''' <summary>
''' The rules of 008's Windows Forms screens that jobs rest on, through the screens' own code.
''' </summary>
<Collection("UiLibForm")>
Public Class UiLibFormRulesTests

    <Fact>
    Public Sub FormulaKeepsPrecedenceAndParentheses()
        Dim ev As New MathEvaluator
        ' 2.02/2 gives 1.01 before the addition, so 1.01+1.01 = 2.02; adding first would give
        ' 3.03/2 = 1.515.
        Assert.Equal(2.02D, ev.Calculate("1.01+2.02/2"))
        Assert.Equal(14D, ev.Calculate("2+3*4"))
        Assert.Equal(20D, ev.Calculate("(2 + 3) * 4"))
        ' Left to right: (10-4)-3 = 3, where 10-(4-3) would give 9.
        Assert.Equal(3D, ev.Calculate("10-4-3"))
        ' Likewise (8/2)/2 = 2, not 8/(2/2) = 8.
        Assert.Equal(2D, ev.Calculate("8/2/2"))
        ' A comma and a period are both read as the decimal mark: 1,5+0.5 = 2, negated and doubled
        ' to -4.
        Assert.Equal(-4D, ev.Calculate("-(1,5+0.5)*2"))
    End Sub

    <Fact>
    Public Sub FormulaScreenRefusesAFormulaThatDoesNotCompute()
        Dim ecran As New CtrlEditFormule With {.NomVar1 = "Qte", .NomVar2 = "Prix"}
        Dim erreur = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider)
        ' The check computes with samples (1.01, 2.02...): the last divides by zero there.
        For Each faute In {"[Qte]*/[Prix]", "([Qte]+[Prix]", "[Qte]*[Remise]", "[Qte]/([Prix]-2.02)"}
            ' Each formula goes through PerformLoad before PerformOK, the order in which the
            ' screen is used.
            ecran.StringFormule = New StringBuilder(faute)
            ecran.PerformLoad()
            ' The faulty formula is the assertion's message, naming the one accepted should the
            ' check fail.
            Assert.False(ecran.PerformOK(), faute)
            Assert.False(ecran.FormuleOK)
            ' Syntax fault, unknown variable and division by zero all end in this same message.
            Assert.Equal("Erreur de syntaxe, merci de vérifier votre formule!", erreur.GetError(Membre(ecran, "txtEditFormule")))
        Next
        ' Brackets name the variables; a plain number such as 1 may stand beside them.
        ecran.StringFormule = New StringBuilder("([Qte]+1)*[Prix]")
        ecran.PerformLoad()
        Assert.True(ecran.PerformOK())
        Assert.True(ecran.FormuleOK)
    End Sub

    <Fact>
    Public Sub FreeVersionCapsTheClientsItAdds()
        Dim ids As New List(Of Integer)
        For i = 1 To 15
            ids.Add(ClientData.Insert(New Client() With {.Libelle = "Client " & i, .TypeClient = 1}))
        Next
        Dim liste As New CtrlClients With {.AppContext = New ParametrageGeneral()}
        liste.PerformLoad()
        liste.ShowClients()
        Const plafond As String = "Nombre maximum de client autorisé par la version gratuite atteint."
        ' Ajouter counts the database's clients against 15.
        Assert.Equal({plafond}, Fenetres.Suivre(AddressOf liste.Ajouter))
        ' Deleting one leaves 14, so Ajouter opens its FrmContainer; Suivre closes it and no
        ' client is added.
        ClientData.Delete(ClientData.GetClientByIdClient(ids(14)))
        Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf liste.Ajouter))

        ' The Add button counts the listed clients against 5 before that.
        For Each id In ids.Skip(4).Take(10)
            ClientData.Delete(ClientData.GetClientByIdClient(id))
        Next
        ' Button.PerformClick raises Click only when the button can be selected, which needs it
        ' visible on a shown form.
        Using hote As New Form()
            hote.Controls.Add(liste)
            hote.Show()
            Dim ajouter = DirectCast(liste.Controls.Find("btnAjouter", True)(0), Button)
            liste.ShowClients()
            ' Four listed, under five: the editor opens and is closed unsaved.
            Assert.Equal({"FrmContainer"}, Fenetres.Suivre(AddressOf ajouter.PerformClick))
            ' A fifth client brings the list to five, where the button refuses.
            ClientData.Insert(New Client() With {.Libelle = "Client 5", .TypeClient = 1})
            liste.ShowClients()
            Assert.Equal({plafond}, Fenetres.Suivre(AddressOf ajouter.PerformClick))
        End Using
        ' The four kept plus the one inserted: none of the opened editors saved a client.
        Assert.Equal(5, ClientData.GetClientList().Count)
    End Sub

    <Fact>
    Public Sub ConnectionScreenBuildsTheStringTheStartSaves()
        Dim ecran As New CtrlIdentifiantConnectBdd
        Saisir(ecran, "127.0.0.1", "galtest", "galtest", "3306")
        ecran.txtBddName.Text = TestDatabase.Base
        ' OK also tries the login; the next test shows a refused password failing at this step.
        Assert.True(ecran.PerformOK())
        Assert.Equal("server=127.0.0.1;user id=galtest;password=galtest;port=3306;SslMode=none;", ecran.ConnectionStringLight)

        ' What the start (GereInstallationAvecParametrageAccesBdd, in MDIPrincipal.InstallationBdd.vb;
        ' ConnexionBddToolStripMenuItem_Click, in MDIPrincipal.BarreOutils.vb) does with it after OK.
        Dim svc = ServiceFactory.CreateServiceInstaller()
        svc.UpdateConnectionStringLight(ecran.ConnectionStringLight)
        svc.UpdateConnectionStringComplete(ecran.ConnectionStringLight, ecran.txtBddName.Text)
        ' UpdateConnectionStringComplete appends the database name and two fixed options to the
        ' light string.
        Assert.Equal(ecran.ConnectionStringLight & "database=" & TestDatabase.Base & ";Allow User Variables=true;default command timeout=120;",
                     svc.GetconnectionStringComplete())
    End Sub

    <Fact>
    Public Sub ConnectionScreenRefusesAnEmptyFieldOrARefusedLogin()
        Dim ecran As New CtrlIdentifiantConnectBdd
        Dim erreur = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider)
        ' The password alone is filled; each of the four empty boxes gets its own message.
        Saisir(ecran, "", "", "galtest", "")
        ecran.txtBddName.Text = ""
        Assert.False(ecran.PerformOK())
        Assert.Equal({"L'adresse du serveur est obligatoire !", "L'identifiant utilisateur est obligatoire !", "Le port est obligatoire !", "Le nom de la base de données est obligatoire !"},
                     {"txtServer", "txtUserName", "txtPort", "txtBddName"}.Select(Function(n) erreur.GetError(Membre(ecran, n))))
        ' A refused field leaves ConnectionStringLight Nothing, while a failed login sets it to an
        ' empty string, so the two failures can be told apart.
        Assert.Null(ecran.ConnectionStringLight)

        ' Every field is valid except the wrong password, so only the connection attempt fails.
        Saisir(ecran, "127.0.0.1", "galtest", "faux", "3306")
        ecran.txtBddName.Text = TestDatabase.Base
        Assert.False(ecran.PerformOK())
        Assert.Equal("", ecran.ConnectionStringLight)
        Assert.Contains("Echec de la connection", DirectCast(Membre(ecran, "lblMessErrorConnection"), Label).Text)
    End Sub

    <Fact>
    Public Sub VehicleWithoutLabelShowsTheMessageAndIsNotSaved()
        Dim liste As New CtrlVehiculeLivraisons
        liste.ShowVehiculeLivraisons()
        Dim message As String = Nothing
        Dim resteOuvert As Boolean
        Dim vues = Fenetres.Suivre(AddressOf liste.Ajouter,
            Sub(f)
                DirectCast(f.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                ' Read inside the reply while the window is open; Suivre closes it afterwards
                ' because it is still visible.
                resteOuvert = f.Visible
                ' Tous walks the container's nested controls to reach the vehicle screen it hosts.
                Dim ecran = Tous(f).OfType(Of CtrlVehiculeLivraison)().First()
                message = DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(Membre(ecran, "txtLibelle"))
            End Sub)
        Assert.Equal({"FrmContainer"}, vues)
        Assert.True(resteOuvert)
        Assert.Equal("Le libellé est obligatoire", message)
        ' The list must be empty: the refused OK saved nothing, and the database held no vehicle
        ' before.
        Assert.Empty(ServiceFactory.CreateServiceVehiculeLivraison().GetVehiculeLivraisonList())
    End Sub

    <Fact>
    Public Sub PaymentBeyondWhatRemainsOnTheInvoiceIsRefused()
        Dim entete As New FactEntete2018() With {.NumFacture = "F-0100", .TypeFacture = FactureTypeEnum.Facture, .Statut = 1,
            .DateCreation = Date.Today, .DateEcheance = Date.Today, .MontantFacture = 120D, .RestantARegler = 120D, .NetAPayer = 120D}
        Dim idEntete = Facture2018Data.InsertFactEntete(entete)
        Facture2018Data.InsertFactPied(New FactPied2018() With {.IdFactEntete = idEntete, .TotalHT = 100D, .TotalTTC = 120D, .NetAPayer = 120D})
        Dim cheque = Facture2018Data.InsertModeReglement(New ModeReglement() With {.Libelle = "Chèque", .LibelleCourt = "CHQ"})
        ' An invoice of 120 with an advance of 50 already paid leaves 70 to settle.
        Facture2018Data.InsertReglement(New Reglement() With {.IdFactEntete = idEntete, .IdModeReglement = cheque, .Libelle = "Acompte", .Montant = 50D, .DateReglement = Date.Today})

        ' The amounts are typed and shown as a French user has them ("70,00").
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The previous culture is kept and restored in Finally, so a failed assertion leaves no
        ' fr-FR behind.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            Dim ecran As New CtrlReglement With {.AppContext = New ParametrageGeneral()}
            ecran.PerformLoad()
            Dim montant = DirectCast(Membre(ecran, "txtMontant"), TextBox)
            ' The screen proposes the remainder, 120 - 50 = 70, written with the French comma.
            Assert.Equal("70,00", montant.Text)
            DirectCast(Membre(ecran, "txtLibelle"), TextBox).Text = "Solde"
            ' 50 + 70.01 = 120.01 exceeds the 120 invoiced by one cent.
            montant.Text = "70.01"
            Assert.False(ecran.PerformOK())
            Assert.Equal("Le total des règlements saisies est supérieur au montant de la facture, enregistrement impossible",
                         DirectCast(Membre(ecran, "ErrorProvider1"), ErrorProvider).GetError(montant))
            ' 50 + 70 = 120 exactly, which is accepted.
            montant.Text = "70"
            Assert.True(ecran.PerformOK())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Private Shared Sub Saisir(ecran As CtrlIdentifiantConnectBdd, serveur As String, utilisateur As String, motDePasse As String, port As String)
        ' Pairs of box name and value, each box reached by name through Membre.
        For Each champ In {("txtServer", serveur), ("txtUserName", utilisateur), ("txtPassword", motDePasse), ("txtPort", port)}
            DirectCast(Membre(ecran, champ.Item1), TextBox).Text = champ.Item2
        Next
    End Sub

    ''' <summary>
    ''' Depth first: each control comes before its own children, and the parent passed in is not
    ''' yielded.
    ''' </summary>
    Friend Shared Iterator Function Tous(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each e In Tous(c)
                Yield e
            Next
        Next
    End Function

    ''' <summary>A screen's designer fields are Friend: read them by name.</summary>
    Friend Shared Function Membre(o As Object, nom As String) As Object
        ' WithEvents designer members compile to properties over a hidden field, so a property is
        ' looked for first and a plain field only when there is none.
        Dim p = o.GetType().GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o))
    End Function

End Class

''' <summary>
''' Runs code that opens modal windows, as a user would meet them: each one is noted (a message box
''' by its text, another window by its type), handed to the reply if any, and closed (a message
''' box answered Yes when asked).
''' </summary>
Friend Module Fenetres
    ''' <summary>
    ''' The Windows Forms timer ticks through the message loop that a modal window keeps running, so
    ''' windows are handled while action is still blocked inside them.
    ''' </summary>
    Function Suivre(action As Action, Optional reponse As Action(Of Form) = Nothing, Optional oui As Boolean = False) As List(Of String)
        Dim vues As New List(Of String)
        ' vus.Add in the filter returns False for a form already seen, so each window is noted and
        ' answered once.
        Dim vus As New HashSet(Of Form)
        Using minuterie As New Timer() With {.Interval = 50}
            AddHandler minuterie.Tick,
                Sub()
                    ' ToList takes a snapshot first, because closing a form changes
                    ' Application.OpenForms during the loop.
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso vus.Add(x)).ToList()
                        ' A form with a non-public msgbox_text field counts as a message box and
                        ' is noted by that text.
                        Dim texte = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                        vues.Add(If(texte Is Nothing, f.GetType().Name, CStr(texte.GetValue(f))))
                        If texte Is Nothing AndAlso reponse IsNot Nothing Then reponse(f)
                        If oui AndAlso texte IsNot Nothing Then
                            ' Setting DialogResult on a modal form closes it, and its ShowDialog
                            ' returns Yes.
                            f.DialogResult = DialogResult.Yes
                        ElseIf f.Visible Then
                            f.Close()
                        End If
                    Next
                End Sub
            minuterie.Start()
            ' Runs on this thread; the timer is disposed once action returns, so windows opened
            ' later are not followed.
            action()
        End Using
        Return vues
    End Function
End Module
