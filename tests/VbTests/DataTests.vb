Imports System.IO
Imports System.Threading.Tasks
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The Data classes of 003 against the test database. One class, so the tests that rewrite the
''' settings file never run beside the others.
''' </summary>
Public Class DataTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' The fixture instance shared by every test of the class; only its SettingsFile path is read
    ''' here.
    ''' </summary>
    Private ReadOnly db As TestDatabase

    ''' <summary>
    ''' xUnit builds one TestDatabase for the whole class through IClassFixture and passes that same
    ''' instance to the constructor of each test instance.
    ''' </summary>
    Public Sub New(fixture As TestDatabase)
        db = fixture
    End Sub

    <Fact>
    Public Sub ConnectionComesFromTheEncryptedSettingsFile()
        ' The raw text of the settings file must not contain the database name, yet the connection
        ' opened below must report that name as its database.
        Assert.DoesNotContain(TestDatabase.Base, File.ReadAllText(db.SettingsFile))
        Assert.Equal("100", InstallerData.GetVersionSQLCourante(1).VersionSQLCourant)
        ' The connection comes back already open and stays open until FermeConnection is called on
        ' it.
        Dim conn = ModuleConnectManager.InitialiseConnectionInXmlFile()
        Assert.Equal(ConnectionState.Open, conn.State)
        Assert.Equal(TestDatabase.Base, conn.Database)
        ModuleConnectManager.FermeConnection(conn)
    End Sub

    <Fact>
    Public Sub ClientIsInsertedReadUpdatedAndDeletedWithItsAddress()
        ' The new Client already carries an Adresse object, so its fields can be set before
        ' Insert, which returns the new client's id.
        Dim c As New Client() With {.Libelle = "Dupont SA", .TypeClient = 1, .SIRET = "123"}
        c.Adresse.Nom = "Dupont"
        c.Adresse.Ville = "Lyon"
        Dim id As Integer = ClientData.Insert(c)

        Dim lu As Client = ClientData.GetClientByIdClient(id)
        Assert.Equal("Lyon", lu.Adresse.Ville)
        ' LibelleCbo is expected to read "Libelle ( Nom Prenom) - SIRET", here "Dupont SA ( Dupont
        ' " followed by whatever first name was read back, then ") - 123".
        Assert.Equal("Dupont SA ( Dupont " & lu.Adresse.Prenom & ") - 123", lu.LibelleCbo)

        lu.Libelle = "Dupont SARL"
        lu.Adresse.Ville = "Paris"
        ' The label of the client and the town of its address both changed, and Update is expected
        ' to report 2.
        Assert.Equal(2, ClientData.Update(lu))
        lu = ClientData.GetClientByIdClient(id)
        Assert.Equal("Dupont SARL", lu.Libelle)
        Assert.Equal("Paris", lu.Adresse.Ville)
        Assert.Contains(ClientData.GetClientList(), Function(x) x.idClient = id)

        ClientData.Delete(lu)
        ' Reading a deleted client gives back an object whose idClient is 0, not Nothing; the
        ' address check then relies on lu.Adresse.IdAdresse still holding the id read before the
        ' delete.
        Assert.Equal(0, ClientData.GetClientByIdClient(id).idClient)
        Assert.Equal(0, AdresseData.GetAdresseByIdAdresse(lu.Adresse.IdAdresse).IdAdresse)
    End Sub

    <Fact>
    Public Sub InvoiceHeaderAndLinesAreWrittenReadAndDeletedTogether()
        ' The returned article id is the foreign key that each invoice line below points to.
        Dim article As Integer = Facture2018Data.InsertArticleComptable(New ArticleComptable() With {.CodeArticle = "LOC", .Libelle = "Location"})
        Dim entete As New FactEntete2018() With {.NumFacture = "F-0001", .TypeFacture = 1, .Statut = 1, .DateCreation = Date.Today,
            .DateEcheance = Date.Today.AddDays(30), .MontantFacture = 120D, .RestantARegler = 120D, .NetAPayer = 120D}
        Dim idEntete As Integer = Facture2018Data.InsertFactEntete(entete)
        Assert.True(idEntete > 0)
        ' The lines are inserted in the order 2 then 1, so the sorted read that follows can only
        ' come from OrdreLigneSurFacture and not from insertion order.
        For Each ordre In {2, 1}
            Facture2018Data.InsertFactLigne(New FactLigne2018() With {.IdFactEntete = idEntete, .IdArticleComptable = article,
                .LibelleLigne = "Ligne " & ordre, .MontantUnitaire = 50D, .Quantite = 1D, .TauxTva = 20D, .OrdreLigneSurFacture = ordre})
        Next

        Dim lignes = Facture2018Data.GetFactLigne2018ListByFiltre(New FactLigne2018Filtre() With {.IdFactEntete = idEntete})
        Assert.Equal({"Ligne 1", "Ligne 2"}, lignes.Select(Function(l) l.LibelleLigne))
        ' Each line read back carries its accounting article, loaded along with it.
        Assert.Equal("LOC", lignes(0).Article.CodeArticle)

        entete.RestantARegler = 0D
        ' The same entete object that was passed to InsertFactEntete is updated, and exactly one
        ' header row is expected to change.
        Assert.Equal(1, Facture2018Data.UpdateFactEntete(entete))
        Dim lue = Facture2018Data.GetFactEntete2018ListByFiltre(New FactEntete2018Filtre() With {.NumFacture = "F-0001"}).Single()
        Assert.Equal(0D, lue.RestantARegler)
        ' With RestantARegler at 0 the invoice no longer counts as unsettled; the empty result
        ' also assumes that no other unsettled header exists in the test database at that moment.
        Assert.Empty(Facture2018Data.GetFactEntete2018ListByFiltre(New FactEntete2018Filtre() With {.UniquementFactureNonSoldee = True}))

        ' Deleting by header id is expected to report 3: the header and its two lines.
        Assert.Equal(3, Facture2018Data.DeleteFactureByIdEntete(idEntete))
        Assert.Empty(Facture2018Data.GetFactLigne2018ListByFiltre(New FactLigne2018Filtre() With {.IdFactEntete = idEntete}))
    End Sub

    <Fact>
    Public Sub BranchKeepsTheIdOfItsOwnAddressAndUpdatesIt()
        ' An unrelated address is inserted first, so the id of the agency's own address differs
        ' from the agency's id. The check below then confirms that Insert left on agence.Adresse
        ' the id that the database gives back.
        AdresseData.Insert(New Adresse() With {.Ville = "Grenoble"})
        Dim agence As New Agence() With {.Libelle = "Agence de Lyon"}
        agence.Adresse.Ville = "Lyon"
        Dim id As Integer = AgenceData.Insert(agence)
        Assert.Equal(AgenceData.GetAgenceByIdAgence(id).Adresse.IdAdresse, agence.Adresse.IdAdresse)

        agence.Adresse.Ville = "Villeurbanne"
        ' The agency row and its address row both change, and Update is expected to report 2.
        Assert.Equal(2, AgenceData.Update(agence))
        Assert.Equal("Villeurbanne", AgenceData.GetAgenceByIdAgence(id).Adresse.Ville)
    End Sub

    <Fact>
    Public Sub SitesAreFilteredByTheirClient()
        ' Insert fills a.IdChantier on the object itself; the filter on client 7 must return that
        ' one id and must leave out the site of client 8.
        Dim a As New Chantier() With {.Libelle = "Part-Dieu", .IdAgence = 1, .IdClient = 7}
        ChantierData.Insert(a)
        ChantierData.Insert(New Chantier() With {.Libelle = "Confluence", .IdAgence = 1, .IdClient = 8})
        Assert.Equal({a.IdChantier}, ChantierData.GetChantierListByFiltre(New ChantierFiltre() With {.IdClient = 7}).Select(Function(c) c.IdChantier))
    End Sub

    <Fact>
    Public Sub PropertyReadByItsIdKeepsItsStreetNumber()
        Dim bien As New BienImmobilier() With {.Libelle = "Studio", .IdItemGroup = ItemGroupTypeEnum.BienImmobilier}
        bien.AdresseBien.Numero = "12 bis"
        bien.AdresseBien.AdresseLigne1 = "rue de la Paix"
        Dim id As Integer = BienImmobilierData.Insert(bien)
        Dim lu As BienImmobilier = BienImmobilierData.GetBienImmobilierByIdItem(id)
        ' The street number and the first address line are stored in separate columns, and the
        ' number must come back as the full text "12 bis".
        Assert.Equal({"12 bis", "rue de la Paix"}, {lu.AdresseBien.Numero, lu.AdresseBien.AdresseLigne1})
    End Sub

    <Fact>
    Public Sub EquipmentWithoutTechnicalTextReadsItAsNothing()
        ' No technical text is set on the equipment. Both the read by id and the list read must
        ' give Nothing for each of the three fields, not an empty string.
        Dim id As Integer = MaterielTPData.Insert(New MaterielTP() With {.Libelle = "Pelle", .IdItemGroup = ItemGroupTypeEnum.MaterielTP})
        Dim lu As MaterielTP = MaterielTPData.GetMaterielTPByIdItem(id)
        Dim liste As MaterielTP = MaterielTPData.GetMaterielTPList().Single(Function(m) m.IdItem = id)
        Assert.All({lu.RoueMotrice, lu.Volume, lu.Turbo, liste.RoueMotrice, liste.Volume, liste.Turbo}, Sub(t) Assert.Null(t))
    End Sub

    <Fact>
    Public Sub PersonKeepsItsFirstNameAndPersonAndPropertyKeepTheRemarkOfTheirAddress()
        Dim p As New Personne() With {.Libelle = "Martin", .IdItemGroup = ItemGroupTypeEnum.Personne, .Remarque = "Chauffeur", .Prenom = "Paul"}
        p.AdressePersonne.Remarque = "Sonner deux fois"
        Dim idPersonne As Integer = PersonneData.Insert(p)
        Const prenom As String = "SELECT `PRENOM` FROM `personne` WHERE `ID_ITEM` = @id"
        ' The first name is read straight from the personne table through Valeur, outside the data
        ' classes.
        Assert.Equal("Paul", Valeur(prenom, idPersonne))
        ' Insert leaves the address without its item; saving the person again ties it.
        p.AdressePersonne.IdItem = idPersonne
        ' Once the address carries the person's item id, Update must write the new first name to
        ' the same row.
        p.Prenom = "Pierre"
        PersonneData.Update(p)
        Assert.Equal("Pierre", Valeur(prenom, idPersonne))
        Dim bien As New BienImmobilier() With {.Libelle = "Loft", .IdItemGroup = ItemGroupTypeEnum.BienImmobilier, .Remarque = "Vue"}
        bien.AdresseBien.Remarque = "Code 1234"
        Dim idBien As Integer = BienImmobilierData.Insert(bien)

        ' Both the item's remark and the remark of its address must come back, through the read by
        ' id and through the list read, for the person and for the property.
        Dim personneLue As Personne = PersonneData.GetPersonneByIdItem(idPersonne)
        Assert.Equal({"Chauffeur", "Sonner deux fois"}, {personneLue.Remarque, personneLue.AdressePersonne.Remarque})
        Assert.Equal("Sonner deux fois", PersonneData.GetPersonneList().Single(Function(x) x.IdItem = idPersonne).AdressePersonne.Remarque)
        Dim bienLu As BienImmobilier = BienImmobilierData.GetBienImmobilierByIdItem(idBien)
        Assert.Equal({"Vue", "Code 1234"}, {bienLu.Remarque, bienLu.AdresseBien.Remarque})
        Assert.Equal("Code 1234", BienImmobilierData.GetBienImmobilierList().Single(Function(x) x.IdItem = idBien).AdresseBien.Remarque)
    End Sub

    <Fact>
    Public Sub PersonReadsBackItsNamesBirthDateFunctionAndFlags()
        Dim p As New Personne() With {.Libelle = "Durand", .IdItemGroup = ItemGroupTypeEnum.Personne, .Nom = "Durand", .Prenom = "Anne",
            .DateNaissance = New Date(1985, 3, 14), .IdFonctionPersonne = 2, .EN_Parler_OK = True, .Permis_B_OK = True, .NivBAC8_OK = True}
        Dim id As Integer = PersonneData.Insert(p)
        ' The same assertions run once on the read by id and once on the matching row of the full
        ' list.
        For Each lu As Personne In {PersonneData.GetPersonneByIdItem(id), PersonneData.GetPersonneList().Single(Function(x) x.IdItem = id)}
            Assert.Equal({"Durand", "Anne"}, {lu.Nom, lu.Prenom})
            Assert.Equal(New Date(1985, 3, 14), lu.DateNaissance)
            ' IdFonctionPersonne is a Short, so the expected value is written 2S.
            Assert.Equal(2S, lu.IdFonctionPersonne)
            ' The three flags that were set must read back True, and the two left unset must read
            ' back False.
            Assert.Equal({True, True, True, False, False}, {lu.EN_Parler_OK, lu.Permis_B_OK, lu.NivBAC8_OK, lu.FR_Lecture_OK, lu.BAFA_OK})
        Next
    End Sub

    <Fact>
    Public Sub DeletedRentalLeavesNoRentalRow()
        Dim loc As New Location() With {.Libelle = "Chantier Confluence", .IdTypeEvenement = 1,
            .DateDebut = New Date(2026, 3, 2, 8, 0, 0), .DateFin = New Date(2026, 3, 5, 8, 0, 0)}
        ' The id returned by Insert is stored back on loc, because Delete and the row count both
        ' use loc.IdEvenement.
        loc.IdEvenement = LocationData.Insert(loc)
        Const lignes As String = "SELECT COUNT(*) FROM `location` WHERE `ID_EVT` = @id"
        ' COUNT(*) comes back from MySQL as a Long, hence 1L and 0L.
        Assert.Equal(1L, Valeur(lignes, loc.IdEvenement))
        ' Delete is expected to report 2.
        Assert.Equal(2, LocationData.Delete(loc))
        Assert.Equal(0L, Valeur(lignes, loc.IdEvenement))
    End Sub

    <Fact>
    Public Sub RentalInsertedWhileAnotherUserInsertsAnEventKeepsItsOwnId()
        Dim loc As New Location() With {.Libelle = "Chantier Gerland", .IdTypeEvenement = 1}
        ' Runs the concurrent-insert scenario of InvoicingJobsTests on the evenement table, keyed
        ' on ID_EVT; the lambda gives back the id that Insert returns.
        InvoicingJobsTests.AjoutPendantCeluiDUnAutre("evenement", "ID_EVT", Function() LocationData.Insert(loc))
    End Sub

    <Fact>
    Public Sub ContractInsertedWhileAnotherIsPendingGetsItsOwnId()
        ' Another user's contract, inserted and not yet committed.
        Using autre = Connexion(), tx = autre.BeginTransaction()
            ' The row is inserted inside autre's open transaction, so it stays uncommitted until
            ' tx.Commit.
            Dim cmd As New MySqlCommand("INSERT INTO `master_location` (`ID_MASTER`) VALUES (NULL)", autre, tx)
            cmd.ExecuteNonQuery()
            ' The insert runs on a worker thread, so that the test thread can still commit while
            ' that insert may be waiting.
            Dim insertion = Task.Run(Function() MasterLocationData.Insert(New MasterLocation() With {.ContratLoc_Date = New Date(2026, 3, 1)}))
            ' The result of this wait is ignored; the one second only gives the insert time to
            ' start and, if the pending row holds it up, to block.
            insertion.Wait(1000)
            tx.Commit()
            ' After the commit, the insert must finish within 30 seconds, and its id must differ
            ' from the other user's row id.
            Assert.True(insertion.Wait(30000))
            Assert.NotEqual(CInt(cmd.LastInsertedId), insertion.Result)
        End Using
    End Sub

    <Fact>
    Public Sub AttributeGroupInsertedWithItsOwnIdKeepsIt()
        Dim groupe As New ObjetAttributGroupe() With {.IdGroupe = 500, .Libelle = "Hydraulique"}
        ' InsertGroupeWithId must return the given id 500 and must leave groupe.IdGroupe at 500.
        Assert.Equal({500, 500}, {ObjetAttributData.InsertGroupeWithId(groupe), groupe.IdGroupe})
    End Sub

    <Fact>
    Public Sub LocalLightConnectionIsReadFromTheSettingsFile()
        Dim avant As String = File.ReadAllText(db.SettingsFile)
        ' A MysqlConnectionStringLightLocal element holding the encrypted value is added just
        ' before the closing userSettings tag.
        File.WriteAllText(db.SettingsFile, avant.Replace("</userSettings>", "<MysqlConnectionStringLightLocal>" &
            New CryptoTools().EncryptString("server=poste-local;") & "</MysqlConnectionStringLightLocal></userSettings>"))
        Try
            Assert.Equal("server=poste-local;", InstallerData.GetConnectionStringLightLocal())
        Finally
            ' The original text is written back even if the assertion fails, because the other
            ' tests read the same file.
            File.WriteAllText(db.SettingsFile, avant)
        End Try
    End Sub

    <Fact>
    Public Sub MaxIdOfAnEmptyTableIsZero()
        ' Both tables hold no rows here, and each GetMaxId must then yield 0.
        Assert.Equal({0, 0}, {ArrhesData.GetMaxId(), DepotGarantieData.GetMaxId()})
    End Sub

    <Fact>
    Public Sub EventsOfADeletedAgencyAreCountedAndFoundByALinkedItem()
        ' Two departures and three returns at agency 9, each renting item 40000.
        For Each depart In {True, True, False, False, False}
            ' Departures go from agency 9 to agency 1, and returns go from agency 1 to agency 9,
            ' so each of the five events names agency 9 exactly once.
            Dim e As New Evenement() With {.Libelle = "Sortie", .IdTypeEvenement = 1, .DateDebut = Date.Today, .DateFin = Date.Today.AddDays(1),
                .IdAgenceDepart = If(depart, 9, 1), .IdAgenceRetour = If(depart, 1, 9)}
            e.ListIdItemsLier.Add(40000)
            EvenementData.Insert(e)
        Next
        ' Every event references agency 9 as either its departure or its return, so all 5 are
        ' expected to be updated.
        Assert.Equal(5, EvenementData.UpdateAgenceDepartRetourSuiteDeleteAgence(9))

        Dim filtre As New EvenementFiltre()
        filtre.ListIdItemsLier.Add(40000)
        ' Filtering on linked item 40000 must find the same five events; Nothing is passed as the
        ' second argument.
        Assert.Equal(5, EvenementData.GetEvenementByFiltre(filtre, Nothing).Count)
    End Sub

    <Fact>
    Public Sub VpsServerKeepsItsDatabaseNameAndSavesItsTestFlag()
        ' The master's serveur_vps table, as the stand-in declares it, in the test database.
        Dim maitre = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "MasterDb", "master.sql"))
        ' The regular expression takes the serveur_vps CREATE TABLE statement up to its first
        ' semicolon; a semicolon inside the statement would cut it short.
        Assert.True(InstallerData.ExectuteSimpleSQL(Text.RegularExpressions.Regex.Match(maitre, "CREATE TABLE IF NOT EXISTS `serveur_vps`[^;]*;").Value))
        ' Reflection reaches the private shared list of writable master connection strings, and
        ' the test database is put first at index 0.
        Dim liste = CType(GetType(InstallerData).GetField("m_lstConnectionStringMasterWritable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), List(Of String))
        liste.Insert(0, TestDatabase.Light & "database=" & TestDatabase.Base & ";")
        Try
            Dim id = InstallerData.InsertServeurVPS(New VPSHost() With {.ServeurAdress = "127.0.0.1", .ServeurBddName = "lp_base"})
            Dim lu = InstallerData.GetServeurVpsByIdServeur(id)
            Assert.Equal("lp_base", lu.ServeurBddName)
            lu.EstServeurDeTest = True
            ' Setting the test flag must update exactly one row, and the database name must
            ' survive both the insert and the update.
            Assert.Equal(1, InstallerData.UpdateServeurVPS(lu))
            lu = InstallerData.GetServeurVpsByIdServeur(id)
            Assert.Equal("lp_base", lu.ServeurBddName)
            Assert.True(lu.EstServeurDeTest)
        Finally
            ' Index 0 is removed again even if an assertion failed, so the shared list returns to
            ' its previous content.
            liste.RemoveAt(0)
        End Try
    End Sub

    <Fact>
    Public Sub RefusedLoginRaisesTheConnectionErrorInApiMode()
        ' The full connection string is switched to one with a wrong password for the test
        ' database.
        InstallerData.UpdateConnectionStringComplete(TestDatabase.Light.Replace("password=galtest", "password=faux"), TestDatabase.Base)
        Try
            ' Any data call must then throw a plain Exception that carries this French message.
            Dim ex = Assert.Throws(Of Exception)(Function() ClientData.GetClientList())
            Assert.Equal("La connexion vers la base de données n'a pas pu être établie", ex.Message)
        Finally
            ' The valid connection string is restored even if the assertion failed.
            InstallerData.UpdateConnectionStringComplete(TestDatabase.Light, TestDatabase.Base)
        End Try
    End Sub

    ''' <summary>A connection of the test's own to the test database.</summary>
    Private Shared Function Connexion() As MySqlConnection
        ' The caller owns the opened connection and must dispose it.
        Dim c As New MySqlConnection(TestDatabase.Light & "database=" & TestDatabase.Base & ";")
        c.Open()
        Return c
    End Function

    ''' <summary>The single value a query on one id gives, read outside the data classes.</summary>
    Private Shared Function Valeur(sql As String, id As Integer) As Object
        ' The query must use the @id parameter.
        Using c = Connexion(), cmd As New MySqlCommand(sql, c)
            cmd.Parameters.AddWithValue("@id", id)
            ' ExecuteScalar returns the first column of the first row as an Object, or Nothing
            ' when there is no row.
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Class
