Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The start: the installer path that creates the program's database, the settings file a first
''' install gets, the trial counter. They rewrite the shared settings file and put it back.
''' </summary>
<Collection("UiLibForm")>
Public Class StartTests
    Private Shared ReadOnly Ui As Assembly = GetType(MDIPrincipal).Assembly
    Private Shared ReadOnly Livre As String = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "..", "001_galrarixsoltetiaUI", "src", "Installer", "LocaPlanning.User.Config.xml")
    Private ReadOnly m_base As TestDatabase
    Private ReadOnly m_svc As IServiceInstaller = ServiceFactory.CreateServiceInstaller()

    Public Sub New(base As TestDatabase)
        m_base = base
    End Sub

    <Fact>
    Public Sub InstallerCreatesTheSchemaAndItsVersionOnAFreshDatabase()
        Dim neuve = TestDatabase.Base & "_start"
        Dim avant = File.ReadAllText(m_base.SettingsFile)
        Root("GRANT ALL ON `" & neuve & "`.* TO 'galtest'@'localhost'")
        Try
            ' MDIPrincipal.CreateFirstBddInstallation, then ExecuteSQLUpdateBdd over the database the settings name.
            Assert.True(m_svc.ExectureRequeteSimple(m_svc.GetRequeteSqlCreateBdd(neuve), TestDatabase.Light))
            m_svc.UpdateConnectionStringComplete(TestDatabase.Light, neuve)
            Dim ancienne = CInt(m_svc.GetSQLVersionCourante(1).VersionSQLCourant)
            Dim nouvelle = CInt(ConfigurationManager.OpenExeConfiguration(Ui.Location).AppSettings.Settings("CurrentSQLVersion").Value)
            Assert.Equal({99, 100}, {ancienne, nouvelle})
            Dim scripts = New ResourceManager("galrarix.soltetia.UI.Resources", Ui).GetResourceSet(Globalization.CultureInfo.CurrentUICulture, True, True)
            For i = ancienne + 1 To nouvelle
                Assert.True(m_svc.ExectureRequeteSimple(scripts.GetString("SQLInstaller" & i)))
            Next
            Assert.Equal("100", m_svc.GetSQLVersionCourante(1).VersionSQLCourant)
            Assert.True(CInt(Root("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema = '" & neuve & "'")) > 80)
            ' What undoes it leaves the installer's table only, back at 99.
            Assert.True(m_svc.ExectureRequeteSimple(scripts.GetString("SQLInstaller_INV100")))
            Assert.Equal("99", m_svc.GetSQLVersionCourante(1).VersionSQLCourant)
            Assert.Equal("parametrage_installer", Root("SELECT GROUP_CONCAT(table_name) FROM information_schema.tables WHERE table_schema = '" & neuve & "'"))
        Finally
            File.WriteAllText(m_base.SettingsFile, avant)
            Root("DROP DATABASE IF EXISTS `" & neuve & "`")
        End Try
    End Sub

    <Fact>
    Public Sub UpdateWhoseScriptFailsEndsTheWorkerInError()
        ' The update runs over a connection the server no longer grants: each script fails.
        Dim avant = File.ReadAllText(m_base.SettingsFile)
        Dim mdi As New MDIPrincipal()
        Try
            m_svc.UpdateConnectionStringComplete(TestDatabase.Light, TestDatabase.Base & "_perdue")
            ' What ExecuteSQLUpdateBdd gives the worker before UpdateBddInstallation starts it.
            For Each champ In {("m_AncienneVersionSQL", CObj(99)), ("m_NouvelleVersionSQL", CObj(100)), ("strRapport", CObj(New Text.StringBuilder()))}
                GetType(MDIPrincipal).GetField(champ.Item1, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(mdi, champ.Item2)
            Next
            Dim travail = GetType(MDIPrincipal).GetMethod("BgwDoWorkUpdateBddInstall", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' Only an exception leaving DoWork gives the completed handler an e.Error; else it reports success.
            Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() travail.Invoke(mdi, {Nothing, New ComponentModel.DoWorkEventArgs(3)}))
            Assert.Equal("La connexion vers la base de données n'a pas pu être établie", ex.InnerException.Message)
        Finally
            File.WriteAllText(m_base.SettingsFile, avant)
            mdi.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateCheckThatCannotReadItsSettingAsksForNoUpdate()
        ' The tests' settings file has no BlockMaj, as a file written before that setting: the check fails and says so.
        Dim mdi As New MDIPrincipal()
        Dim verifie = GetType(MDIPrincipal).GetMethod("GereVersionLogicielNonClickOnce", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim maj As Boolean = True
        Try
            Assert.Equal("", m_svc.GetGenericXMLChampString("BlockMaj"))
            Assert.StartsWith("System.InvalidCastException", Fenetres.Suivre(Sub() maj = CBool(verifie.Invoke(mdi, {New VersionLogiciel()}))).Single())
            ' True would make MDIPrincipal_Load download an update and close the program.
            Assert.False(maj)
        Finally
            mdi.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateDownloadThatFailsLeavesNoFileForTheUpdater()
        ' Nothing answers at the update's address: the download ends in error.
        Dim mdi As New MDIPrincipal()
        Dim fichier = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5", "LocaPlanningSetup.exe")
        Try
            GetType(MDIPrincipal).GetField("CtrlProgressBarBgw_MajLogiciel", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(mdi, New galrarix.soltetia.UiLibForm.CtrlProgressBarBgw())
            Dim telecharge = GetType(MDIPrincipal).GetMethod("BgwDoWorkDownloadLogiciel", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' On a worker thread, as the progress control's worker runs it: the download reports its end there.
            Assert.True(Task.Run(Sub() telecharge.Invoke(mdi, {Nothing, New ComponentModel.DoWorkEventArgs(New VersionLogiciel() With {.UrlDownload = "http://127.0.0.1:9/maj/LocaPlanningSetup.exe"})})).Wait(60000))
            ' MDIPrincipal_Load hands the file to the updater when it exists, else reports the failed download.
            Assert.False(File.Exists(CStr(GetType(MDIPrincipal).GetField("m_TmpLocalPathWhereMAJLogicielIsDownloaded", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mdi))))
        Finally
            File.Delete(fichier)
            mdi.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ShippedSettingsFileReadsAsTheFirstStartNeedsIt()
        Dim avant = File.ReadAllText(m_base.SettingsFile)
        Try
            ' MDIPrincipal.GereFichierACopierInRepLocaPlanning copies it on a first start.
            File.Copy(Livre, m_base.SettingsFile, True)
            Assert.True(CInt(m_svc.GetVersionXmlFile()) > 102)  ' above 102 the start keeps the folder
            Assert.Equal(CShort(InstallerNetworkEnum.PasEncoreDefini), m_svc.GetFonctionnementNetwork())
            Assert.True(m_svc.GetXMLInfosRegisterUserId() <= 1)  ' no user: registration, else a trial launch
            Assert.Equal(0, m_svc.GetXMLInfosRegisterUserNbTrial())
            Assert.False(CBool(m_svc.GetGenericXMLChampString("BlockMaj")))

            ' The terms of use of this version: not yet accepted; once written, the start reads them accepted.
            Dim v = Ui.GetName().Version
            Dim version = v.Major & "_" & v.Minor & "_" & v.Build & "_" & v.Revision
            Assert.False(m_svc.CheckXmlAcceptationCG(version))
            Assert.True(m_svc.UpdateXmlAcceptationCG(version))
            Assert.True(m_svc.CheckXmlAcceptationCG(version))

            ' Local server and identifiers, as the first run writes them; the next start reads them back.
            m_svc.UpdateFonctionnementNetwork(InstallerNetworkEnum.bdd_local)
            m_svc.UpdateConnectionStringLight(TestDatabase.Light)
            m_svc.UpdateConnectionStringComplete(TestDatabase.Light, "md_locaplan5")
            Assert.Equal(CShort(InstallerNetworkEnum.bdd_local), m_svc.GetFonctionnementNetwork())
            Assert.Equal(TestDatabase.Light, m_svc.GetconnectionStringLight())
            Assert.StartsWith(TestDatabase.Light & "database=md_locaplan5;", m_svc.GetconnectionStringComplete())
        Finally
            File.WriteAllText(m_base.SettingsFile, avant)
        End Try
    End Sub

    <Fact>
    Public Sub TrialCounterCountsDownAndRefusesAtItsEnd()
        Dim avant = File.ReadAllText(m_base.SettingsFile)
        Dim mdi As New MDIPrincipal()
        Dim decompte = GetType(MDIPrincipal).GetMethod("DecompteTrial", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim resultat As Boolean
        Dim lance As Action = Sub() resultat = CBool(decompte.Invoke(mdi, Nothing))
        Try
            File.Copy(Livre, m_base.SettingsFile, True)
            Assert.Equal({"Attention il ne vous reste plus que 9 essai avant de devoir vous inscrire"}, Fenetres.Suivre(lance))
            Assert.True(resultat)
            Assert.Equal(1, m_svc.GetXMLInfosRegisterUserNbTrial())

            m_svc.UpdateXMLInfosRegisterUserNbTrial(9)
            Assert.Equal({"Attention c'est le dernier essai possible avant de devoir vous inscrire"}, Fenetres.Suivre(lance))
            Assert.True(resultat)
            Assert.Equal(10, m_svc.GetXMLInfosRegisterUserNbTrial())

            Assert.StartsWith("Vous avez atteint le nombre maximum d'utilisation sans inscription", Fenetres.Suivre(lance).Single())
            Assert.False(resultat)
            Assert.Equal(10, m_svc.GetXMLInfosRegisterUserNbTrial())
        Finally
            File.WriteAllText(m_base.SettingsFile, avant)
            mdi.Dispose()
        End Try
    End Sub

    Private Shared Function Root(sql As String) As Object
        Using cnx As New MySqlConnection("Server=/run/mysqld/mysqld.sock;Protocol=unix;Uid=root;SslMode=none;")
            cnx.Open()
            Return New MySqlCommand(sql, cnx).ExecuteScalar()
        End Using
    End Function
End Class
