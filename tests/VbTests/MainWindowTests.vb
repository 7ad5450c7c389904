Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI
Imports galrarix.soltetia.UiLibForm
Imports Xunit

''' <summary>
''' The menu events of the main window, through the real MDIPrincipal. Its Load is the
''' program's start (master database, licence, planning window): the window here is shown without
''' it, and gets what the start would have given it.
''' </summary>
Public Class MainWindowTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' Overriding OnLoad without calling the base method stops the Load event from being raised, so
    ''' the program's start never runs when a test calls Show.
    ''' </summary>
    Private Class FenetrePrincipale
        Inherits MDIPrincipal
        ''' <summary>
        ''' Left empty on purpose: any code that needs what the start provides must be given it by
        ''' the test, as MapsOpensTheMapOfTheUsersOwnAddress does with AppContext.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
        End Sub

        ''' <summary>The designer's menu items are Friend: read them by name.</summary>
        Default Public ReadOnly Property Controle(nom As String) As Object
            Get
                ' Looks the name up on MDIPrincipal rather than on this subclass, and the
                ' NonPublic flag reaches Friend members; a misspelt name makes GetProperty return
                ' Nothing, and GetValue then throws.
                Return GetType(MDIPrincipal).GetProperty(nom, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Me)
            End Get
        End Property
    End Class

    <Fact>
    Public Sub PluginsMenuListsTheFolderPluginsAndOpensTheOneClicked()
        ' A plugin's Config.xml written on one line, as a program writes it.
        Dim dossier = Plugin("Calendrier", "<Plugin><Name>Calendrier</Name><MenuTexte>Calendrier partagé</MenuTexte><Version>1.2</Version><Description>Agenda des équipes</Description></Plugin>")
        Try
            Using fenetre As New FenetrePrincipale()
                fenetre.Show()
                ' GerePluginsMenu is not public, so it is invoked by reflection; it fills the
                ' Plugins menu from the folders under the plugins path.
                GetType(MDIPrincipal).GetMethod("GerePluginsMenu", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fenetre, Nothing)
                Dim menu = DirectCast(fenetre("PluginsToolStripMenuItem"), ToolStripMenuItem)
                Assert.True(menu.Available)
                ' Single requires exactly one entry, so no other plugin folder may be left behind;
                ' each test deletes its own folders in Finally.
                Dim item = menu.DropDownItems.Cast(Of ToolStripItem)().Single()
                Assert.Equal("Calendrier partagé", item.Text)

                item.PerformClick()
                ' The click opens a FrmContainer whose caption is the MenuTexte from Config.xml,
                ' found among the open forms by that caption.
                Dim ouverte = Application.OpenForms.OfType(Of FrmContainer)().Single(Function(f) f.Text = "Calendrier partagé")
                Dim conteneur = ouverte.Controls.Find("PanelContainer", True).Single()
                ' The panel shows Name and Version joined by a space, a blank line, then
                ' Description, all read from the Config.xml written above.
                Assert.Equal("Calendrier 1.2" & Environment.NewLine & Environment.NewLine & "Agenda des équipes", conteneur.Controls(0).Text)
                ouverte.Close()
            End Using
        Finally
            ' Runs even when an assertion fails, so the folder cannot break the Single checks of
            ' later runs.
            Directory.Delete(dossier, True)
        End Try
    End Sub

    <Fact>
    Public Sub OnlyPluginFoldersWithAConfigNamingThemAreListed()
        ' Covers a config with no Name, malformed XML, a valid config and a folder with no
        ' Config.xml; only the third may be listed.
        Dim dossiers = {Plugin("SansNom", "<Plugin><MenuTexte>Sans nom</MenuTexte></Plugin>"), Plugin("Abime", "<Plugin><Name>Abime</Name>"),
                        Plugin("Simple", "<Plugin><Name>Simple</Name></Plugin>"), Plugin("SansConfig", Nothing)}
        Try
            Dim liste = New PluginHelper().GetListPlugin()
            Assert.Equal({"Simple"}, liste.Select(Function(p) p.Name))
            ' A config without MenuTexte leaves it Nothing rather than empty.
            Assert.Null(liste(0).MenuTexte)
        Finally
            For Each d In dossiers
                Directory.Delete(d, True)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub MapsOpensTheMapOfTheUsersOwnAddress()
        Using fenetre As New FenetrePrincipale()
            fenetre.Show()
            Dim client As New Client() With {.idClient = 1}
            ' Comma decimals are given; the URL must carry them with dots, joined by an encoded
            ' comma (%2C).
            client.Adresse.GPS_Coordonnees.Latitude = "48,85"
            client.Adresse.GPS_Coordonnees.Longitude = "2,35"
            fenetre.AppContext = New ParametrageGeneral() With {.ClientUserLogiciel = client}
            ' The string returned by Dialogues.Repond is checked below as the address the click
            ' opened.
            Dim ouvert = Dialogues.Repond(Path.Combine(Path.GetTempPath(), "rien"), AddressOf DirectCast(fenetre("MapsToolStripMenuItem"), ToolStripItem).PerformClick)
            Assert.StartsWith("http://maps.google.com/maps?", ouvert)
            Assert.Contains("&q=48.85%2C2.35&", ouvert)

            ' Without coordinates the address is looked up; its "&" stays in the street.
            client.Adresse.GPS_Coordonnees.Latitude = ""
            client.Adresse.Numero = "2"
            client.Adresse.AdresseLigne1 = "rue des Arts & Métiers"
            client.Adresse.CodePostal = "75003"
            client.Adresse.Ville = "Paris"
            ouvert = Dialogues.Repond(Path.Combine(Path.GetTempPath(), "rien"), AddressOf DirectCast(fenetre("MapsToolStripMenuItem"), ToolStripItem).PerformClick)
            ' The address is built as number and street, city, country, then postcode; spaces
            ' become +, the & becomes %26, and é becomes its UTF-8 bytes %C3%A9.
            Assert.Contains("&q=2+rue+des+Arts+%26+M%C3%A9tiers,+Paris,+france,+75003&", ouvert)
        End Using
    End Sub

    <Fact>
    Public Sub ToolBarAndStatusBarHideAndShowFromTheViewMenu()
        Using fenetre As New FenetrePrincipale()
            fenetre.Show()
            ' Each pair is a View menu item and the bar it toggles.
            For Each paire In {("ToolBarToolStripMenuItem", "ToolStripPrincipal"), ("StatusBarToolStripMenuItem", "StatusStrip")}
                Dim item = DirectCast(fenetre(paire.Item1), ToolStripItem), barre = DirectCast(fenetre(paire.Item2), Control)
                ' Starting from a shown window, the first click hides the bar and the second shows
                ' it again.
                item.PerformClick()
                Assert.False(barre.Visible)
                item.PerformClick()
                Assert.True(barre.Visible)
            Next
        End Using
    End Sub

    ''' <summary>Makes Plugins\name under the folder the program reads, with its Config.xml if given.</summary>
    Private Shared Function Plugin(nom As String, config As String) As String
        ' Backslashes are turned into forward slashes before the plugin's name is appended to the
        ' plugins path.
        Dim dossier = Path.Combine(New PluginHelper().PluginsDirectoryPath.Replace("\", "/"), nom)
        Directory.CreateDirectory(dossier)
        ' With Nothing the folder is made without a Config.xml, for the case that must not be
        ' listed.
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(dossier, "Config.xml"), config)
        Return dossier
    End Function

End Class
