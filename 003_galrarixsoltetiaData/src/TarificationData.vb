' Reads, inserts, updates and deletes pricing records kept in the MySQL table `tarification`,
' together with their child row in `tarification_specifique`, and turns joined rows into
' Tarification objects. Most public methods open a connection through ModuleConnectManager and
' keep it and the command in thread-static fields. Each of them runs its statement and closes the
' connection in a Finally block. Reads go through CreateListObjTarification or
' CreateSingleObjTarification, which copy the same columns onto the same properties. Writes handle
' the parent row first and then pass the child row to the *TarificationSpecifique helpers, since
' the child takes the parent's id. A MySqlException is rethrown as a plain Exception that carries
' the original text.
Imports System.Data.OleDb
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.Data


''' <summary>
''' Every member is Shared, so callers use TarificationData.Method directly. State between calls
''' lives only in the shared fields below.
''' </summary>
Public Class TarificationData

#Region "Declaration constantes"
    ''' <summary>
    ''' Table names are kept with MySQL backtick quoting, so they can go straight into SQL text.
    ''' </summary>
    Private Const m_NomTable1 As String = "`tarification`"
    Private Const m_NomTable2 As String = "`modele_tarification`"
    Private Const m_NomTable3 As String = "`tarification_specifique`"


#End Region

#Region "Declarations des variables"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, so two threads building queries at the same
    ''' time do not overwrite each other's SQL. Each method starts with a plain assignment before
    ''' appending with +=, which drops any text left from an earlier call on the same thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' Holds the connection of the call in progress on this thread. Nested calls share it:
    ''' InsertTarificationSpecifique and UpdateTarificationSpecifique open nothing, yet their
    ''' Finally closes whatever this field refers to at that moment, which is the caller's
    ''' connection.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' Per-thread command of the current call. A nested delete helper replaces it with its own
    ''' command.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' Per-thread reader used by the Get methods and by both GetMaxId methods.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader


#End Region

#Region "Fonction Get"
    ''' <summary>
    ''' Returns one Tarification per joined row. A tarification with no `tarification_specifique`
    ''' row is left out by the INNER JOIN. A tarification with two such rows appears twice, once for
    ''' each child row.
    ''' </summary>
    Public Shared Function GetTarificationList() As TarificationList
        Sql = "SELECT * FROM `tarification`"
        Sql += " INNER JOIN `tarification_specifique` ON `tarification_specifique`.`ID_TARIFICATION` = `tarification`.`ID_TARIFICATION` "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            ' Assigning to the function name sets the return value. A non-MySql error thrown
            ' during mapping leaves the method unwrapped, after the Finally has run.
            GetTarificationList = CreateListObjTarification(dr)

            ' The reader is closed before the Finally closes the connection. If mapping throws,
            ' this line is skipped and only the connection is closed.
            ModuleConnectManager.CloseDataReader(dr)

        Catch ex As MySqlException
            ' Only MySqlException is caught. Callers that catch MySqlException will not see it:
            ' they get a plain Exception whose text carries the original Message.
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Returns an unfilled Tarification when no row has this id, or when the row has no
    ''' `tarification_specifique` partner, because the INNER JOIN then yields nothing.
    ''' </summary>
    Public Shared Function GetTarificationByIdTarification(_IdTarification As Integer) As Tarification
        Sql = "SELECT * FROM `tarification`"
        Sql += " INNER JOIN `tarification_specifique` ON `tarification_specifique`.`ID_TARIFICATION` = `tarification`.`ID_TARIFICATION` "
        Sql += " WHERE `tarification`.`ID_TARIFICATION` = @ID_TARIFICATION "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The id is bound as a named parameter, so it never becomes part of the SQL text.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", _IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            ' récupération du datareader
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' creation de l'objet value à partir du datareader
            GetTarificationByIdTarification = CreateSingleObjTarification(dr)
            'close datareader
            ModuleConnectManager.CloseDataReader(dr)

        Catch ex As MySqlException
            Throw New Exception("Error getTarificationById to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function


    ''' <summary>
    ''' Finds the tarification linked to a model through `modele_tarification`. If a model links to
    ''' several tarifications, CreateSingleObjTarification keeps the last row read. With no ORDER
    ''' BY, which row comes last is not fixed.
    ''' </summary>
    Public Shared Function GetTarificationByIdModele(_IdModele As Integer) As Tarification
        Sql = "SELECT * FROM `tarification`"
        Sql += " INNER JOIN `modele_tarification` ON `modele_tarification`.`ID_TARIFICATION` = `tarification`.`ID_TARIFICATION` "
        Sql += " INNER JOIN `tarification_specifique` ON `tarification_specifique`.`ID_TARIFICATION` = `tarification`.`ID_TARIFICATION` "
        Sql += " WHERE `ID_MODELE` = @ID_MODELE"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_MODELE", _IdModele)
            cmd.Parameters("@ID_MODELE").Direction = ParameterDirection.Input
            ' récupération du datareader
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' creation de l'objet value à partir du datareader
            GetTarificationByIdModele = CreateSingleObjTarification(dr)
            'close datareader
            ModuleConnectManager.CloseDataReader(dr)

        Catch ex As MySqlException
            Throw New Exception("Error getTarificationById to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Create DTO"

    ''' <summary>
    ''' Any exception while mapping, including a NULL in a column read with a typed getter, is
    ''' passed on to the caller rather than giving a partial list.
    ''' </summary>
    Private Shared Function CreateListObjTarification(_dr As MySqlDataReader) As TarificationList
        'déclaration de l'objet retourné par la fonction
        Dim value As New TarificationList()
        Try

            ' A Nothing reader gives an empty list rather than an error.
            If Not _dr Is Nothing Then
                ' Rows are added in the order the reader returns them. Each row gets a fresh
                ' Tarification, so no values carry over between rows.
                While _dr.Read
                    ' création d'un objet 
                    Dim _ObjTarif As New Tarification()
                    ' chargement dans l'objet
                    _ObjTarif.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    _ObjTarif.TypeTarifBase = _dr.GetInt16("TYPE_TARIF_BASE")
                    _ObjTarif.FrequenceTarifBase = _dr.GetInt16("FREQUENCE_TARIF_BASE")
                    ' The property NumTarifABC is filled from column NUM_TARIF_ITEM. Insert and
                    ' Update use the same pairing, so a search by one name will not find the
                    ' other.
                    _ObjTarif.NumTarifABC = _dr.GetInt16("NUM_TARIF_ITEM")
                    _ObjTarif.TarifBaseHT = _dr.GetDecimal("TARIF_BASE_HT")
                    _ObjTarif.Distance = _dr.GetDecimal("DISTANCE")
                    _ObjTarif.PrixKM = _dr.GetDecimal("PRIX_KM")
                    _ObjTarif.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    _ObjTarif.TauxTVA = _dr.GetDecimal("TAUX_TVA")
                    _ObjTarif.TotalFixeHT = _dr.GetDecimal("TOTAL_FIXE_HT")
                    ' These property and column names differ: TotalFixeJournalierHT uses
                    ' TOTAL_FIXE_JOURNALIER and TotalCalculerParFormule uses TOTAL_FORMULE_HT.
                    _ObjTarif.TotalFixeJournalierHT = _dr.GetDecimal("TOTAL_FIXE_JOURNALIER")
                    _ObjTarif.TotalCalculerParFormule = _dr.GetDecimal("TOTAL_FORMULE_HT")
                    ' FORMULE and REMARQUE are the only columns tested for DBNull. There a NULL
                    ' becomes Nothing instead of an error from GetString.
                    If _dr("FORMULE") IsNot DBNull.Value Then _ObjTarif.Formule = _dr.GetString("FORMULE") Else _ObjTarif.Formule = Nothing
                    _ObjTarif.TypeTotal = _dr.GetInt16("TYPE_TOTAL")
                    _ObjTarif.Forfait_Livr = _dr.GetBoolean("FORFAIT_LIVR")
                    If _dr("REMARQUE") IsNot DBNull.Value Then _ObjTarif.Remarque = _dr.GetString("REMARQUE") Else _ObjTarif.Remarque = Nothing
                    _ObjTarif.TauxAssurance = _dr.GetDecimal("TAUX_ASSURANCE")
                    ' UseAssuranceDefinieInFicheItem maps to USE_ASSUR_IN_FICHE_ITEM, in this
                    ' method as well as in Insert and Update.
                    _ObjTarif.UseAssuranceDefinieInFicheItem = _dr.GetBoolean("USE_ASSUR_IN_FICHE_ITEM")
                    _ObjTarif.NbTrajetLivr = _dr.GetInt16("NB_TRAJET_LIVR")

                    ' Assumes the Tarification constructor already created
                    ' TarificationSpecifique with its TarificationImmo and TarificationMatTP.
                    ' If it did not, these assignments throw and the error reaches the caller.
                    _ObjTarif.TarificationSpecifique.IdTarificationSpecifique = _dr.GetInt32("ID_TARIFICATION_SPECIF")
                    ' The child's link to its parent is read from the same ID_TARIFICATION column
                    ' as the parent id, so both hold the same value.
                    _ObjTarif.TarificationSpecifique.IdTarification = _dr.GetInt32("ID_TARIFICATION")

                    ' Columns prefixed IMMO_ fill TarificationImmo. The flags come through
                    ' GetBoolean and the counts further down through GetInt16.
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence = _dr.GetBoolean("IMMO_HONORAIRE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour = _dr.GetBoolean("IMMO_NETTOY_FINSEJOUR")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerFournitureDrap = _dr.GetBoolean("IMMO_LOC_DRAP")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerFournitureLinge = _dr.GetBoolean("IMMO_LOC_LINGE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle = _dr.GetBoolean("IMMO_LOC_VAISSELLE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi = _dr.GetBoolean("IMMO_LOC_ORDI")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerMenageJournalier = _dr.GetBoolean("IMMO_MENAGE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerInternet = _dr.GetBoolean("IMMO_INTERNET")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerWifi = _dr.GetBoolean("IMMO_WIFI")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerElec = _dr.GetBoolean("IMMO_ELEC")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerGaz = _dr.GetBoolean("IMMO_GAZ")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerEau = _dr.GetBoolean("IMMO_EAU")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.AppliquerChauffage = _dr.GetBoolean("IMMO_CHAUFFAGE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.NombrePersTaxeSejour = _dr.GetInt16("IMMO_NB_TAXSEJOUR")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.NombreAdultSupp = _dr.GetInt16("IMMO_NBADULT_SUPP")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.NombreEnfantSupp = _dr.GetInt16("IMMO_NBENFANT_SUPP")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.NombreAnimaux = _dr.GetInt16("IMMO_NBANIMAUX")
                    ' The MONTANT_ columns carry no IMMO_ prefix, but they also go to
                    ' TarificationImmo.
                    _ObjTarif.TarificationSpecifique.TarificationImmo.MontantVehicule = _dr.GetDecimal("MONTANT_VEHICULE")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.MontantLoisir = _dr.GetDecimal("MONTANT_LOISIR")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.MontantTel = _dr.GetDecimal("MONTANT_TEL")
                    _ObjTarif.TarificationSpecifique.TarificationImmo.MontantFraisDivers = _dr.GetDecimal("MONTANT_DIVERS")

                    ' Columns prefixed TP_ fill TarificationMatTP. All of them are decimal
                    ' amounts.
                    _ObjTarif.TarificationSpecifique.TarificationMatTP.FraisMiseEnService = _dr.GetDecimal("TP_MISE_SERVICE")
                    _ObjTarif.TarificationSpecifique.TarificationMatTP.FraisNettoyage = _dr.GetDecimal("TP_NETTOYAGE")
                    _ObjTarif.TarificationSpecifique.TarificationMatTP.FraisCarburant = _dr.GetDecimal("TP_CARBURANT")
                    _ObjTarif.TarificationSpecifique.TarificationMatTP.FraisReparation = _dr.GetDecimal("TP_REPARATION")
                    _ObjTarif.TarificationSpecifique.TarificationMatTP.FraisDivers = _dr.GetDecimal("TP_DIVERS")

                    ' The object is added only after every column has been copied, so an error on
                    ' any row leaves that row out and ends the whole call.
                    value.Add(_ObjTarif)
                End While
            End If
            ' retour de l'objet
            Return value
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same column-to-property mapping as CreateListObjTarification, written out a second
    ''' time. A column added to one method has to be added to the other.
    ''' </summary>
    Private Shared Function CreateSingleObjTarification(_dr As MySqlDataReader) As Tarification
        'déclaration de l'objet retourné par la fonction
        Dim value As New Tarification()
        Try
            If Not _dr Is Nothing Then
                ' Every row writes over the same object. With three rows, value ends up holding
                ' row 3, and since every property is set on each pass, no field mixes rows.
                While _dr.Read
                    ' chargement dans l'objet
                    value.IdTarification = _dr.GetInt32("ID_TARIFICATION")
                    value.TypeTarifBase = _dr.GetInt16("TYPE_TARIF_BASE")
                    value.FrequenceTarifBase = _dr.GetInt16("FREQUENCE_TARIF_BASE")
                    value.NumTarifABC = _dr.GetInt16("NUM_TARIF_ITEM")
                    value.TarifBaseHT = _dr.GetDecimal("TARIF_BASE_HT")
                    value.Distance = _dr.GetDecimal("DISTANCE")
                    value.PrixKM = _dr.GetDecimal("PRIX_KM")
                    value.PourcentageReduction = _dr.GetDecimal("POURCENTAGE_REDUC")
                    value.TauxTVA = _dr.GetDecimal("TAUX_TVA")
                    value.TotalFixeHT = _dr.GetDecimal("TOTAL_FIXE_HT")
                    value.TotalFixeJournalierHT = _dr.GetDecimal("TOTAL_FIXE_JOURNALIER")
                    value.TotalCalculerParFormule = _dr.GetDecimal("TOTAL_FORMULE_HT")
                    If _dr("FORMULE") IsNot DBNull.Value Then value.Formule = _dr.GetString("FORMULE") Else value.Formule = Nothing
                    value.TypeTotal = _dr.GetInt16("TYPE_TOTAL")
                    value.Forfait_Livr = _dr.GetBoolean("FORFAIT_LIVR")
                    If _dr("REMARQUE") IsNot DBNull.Value Then value.Remarque = _dr.GetString("REMARQUE") Else value.Remarque = Nothing
                    value.TauxAssurance = _dr.GetDecimal("TAUX_ASSURANCE")
                    value.UseAssuranceDefinieInFicheItem = _dr.GetBoolean("USE_ASSUR_IN_FICHE_ITEM")
                    value.NbTrajetLivr = _dr.GetInt16("NB_TRAJET_LIVR")

                    ' ID_TARIFICATION_SPECIF is the child row's own key, which
                    ' UpdateTarificationSpecifique and DeleteTarificationSpecifique later rely on.
                    value.TarificationSpecifique.IdTarificationSpecifique = _dr.GetInt32("ID_TARIFICATION_SPECIF")
                    value.TarificationSpecifique.IdTarification = _dr.GetInt32("ID_TARIFICATION")

                    value.TarificationSpecifique.TarificationImmo.AppliquerHonoraireAgence = _dr.GetBoolean("IMMO_HONORAIRE")
                    value.TarificationSpecifique.TarificationImmo.AppliquerNettoyageFinSejour = _dr.GetBoolean("IMMO_NETTOY_FINSEJOUR")
                    value.TarificationSpecifique.TarificationImmo.AppliquerFournitureDrap = _dr.GetBoolean("IMMO_LOC_DRAP")
                    value.TarificationSpecifique.TarificationImmo.AppliquerFournitureLinge = _dr.GetBoolean("IMMO_LOC_LINGE")
                    value.TarificationSpecifique.TarificationImmo.AppliquerFournitureVaisselle = _dr.GetBoolean("IMMO_LOC_VAISSELLE")
                    value.TarificationSpecifique.TarificationImmo.AppliquerFournitureOrdi = _dr.GetBoolean("IMMO_LOC_ORDI")
                    value.TarificationSpecifique.TarificationImmo.AppliquerMenageJournalier = _dr.GetBoolean("IMMO_MENAGE")
                    value.TarificationSpecifique.TarificationImmo.AppliquerInternet = _dr.GetBoolean("IMMO_INTERNET")
                    value.TarificationSpecifique.TarificationImmo.AppliquerWifi = _dr.GetBoolean("IMMO_WIFI")
                    value.TarificationSpecifique.TarificationImmo.AppliquerElec = _dr.GetBoolean("IMMO_ELEC")
                    value.TarificationSpecifique.TarificationImmo.AppliquerGaz = _dr.GetBoolean("IMMO_GAZ")
                    value.TarificationSpecifique.TarificationImmo.AppliquerEau = _dr.GetBoolean("IMMO_EAU")
                    value.TarificationSpecifique.TarificationImmo.AppliquerChauffage = _dr.GetBoolean("IMMO_CHAUFFAGE")
                    value.TarificationSpecifique.TarificationImmo.NombrePersTaxeSejour = _dr.GetInt16("IMMO_NB_TAXSEJOUR")
                    value.TarificationSpecifique.TarificationImmo.NombreAdultSupp = _dr.GetInt16("IMMO_NBADULT_SUPP")
                    value.TarificationSpecifique.TarificationImmo.NombreEnfantSupp = _dr.GetInt16("IMMO_NBENFANT_SUPP")
                    value.TarificationSpecifique.TarificationImmo.NombreAnimaux = _dr.GetInt16("IMMO_NBANIMAUX")
                    value.TarificationSpecifique.TarificationImmo.MontantVehicule = _dr.GetDecimal("MONTANT_VEHICULE")
                    value.TarificationSpecifique.TarificationImmo.MontantLoisir = _dr.GetDecimal("MONTANT_LOISIR")
                    value.TarificationSpecifique.TarificationImmo.MontantTel = _dr.GetDecimal("MONTANT_TEL")
                    value.TarificationSpecifique.TarificationImmo.MontantFraisDivers = _dr.GetDecimal("MONTANT_DIVERS")

                    value.TarificationSpecifique.TarificationMatTP.FraisMiseEnService = _dr.GetDecimal("TP_MISE_SERVICE")
                    value.TarificationSpecifique.TarificationMatTP.FraisNettoyage = _dr.GetDecimal("TP_NETTOYAGE")
                    value.TarificationSpecifique.TarificationMatTP.FraisCarburant = _dr.GetDecimal("TP_CARBURANT")
                    value.TarificationSpecifique.TarificationMatTP.FraisReparation = _dr.GetDecimal("TP_REPARATION")
                    value.TarificationSpecifique.TarificationMatTP.FraisDivers = _dr.GetDecimal("TP_DIVERS")

                End While
            End If
            ' retour de l'objet
            Return value
        Catch ex As Exception
            ' An error while mapping a row is passed on to the caller. No row at all gives the
            ' unfilled object created above.
            Throw
        End Try
    End Function

#End Region

#Region "Fonction Insert"
    ''' <summary>
    ''' Inserts the parent row, takes its new id from the database, then inserts the child row under
    ''' that id. Returns the parent id.
    ''' </summary>
    Public Shared Function Insert(value As Tarification) As Integer
        ' VALUES has no column list, so the 19 placeholders match the table's columns by position.
        ' Adding or reordering a column in the table means changing this list.
        Sql = "INSERT INTO `tarification` VALUES (@ID_TARIFICATION,@TYPE_TARIF_BASE,@FREQUENCE_TARIF_BASE,@NUM_TARIF_ITEM, "
        Sql += "@TAUX_TVA,@TARIF_BASE_HT,@PRIX_KM,@DISTANCE,@POURCENTAGE_REDUC, "
        Sql += "@TOTAL_FIXE_HT,@TOTAL_FIXE_JOURNALIER, @TOTAL_FORMULE_HT,@FORMULE,@TYPE_TOTAL,@FORFAIT_LIVR,@TAUX_ASSURANCE,@USE_ASSUR_IN_FICHE_ITEM, @NB_TRAJET_LIVR, @REMARQUE)"
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' NULL is sent for the id. The value used afterwards is the one the database assigns,
            ' not this parameter.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", Nothing)  ' on attend le retour d'incrementation 
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            ' Parameters are bound by name, so the order they are added in need not follow VALUES.
            ' For example, @TAUX_TVA is added after @PRIX_KM yet sits fifth in the statement.
            cmd.Parameters.AddWithValue("@TYPE_TARIF_BASE", value.TypeTarifBase)
            cmd.Parameters("@TYPE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREQUENCE_TARIF_BASE", value.FrequenceTarifBase)
            cmd.Parameters("@FREQUENCE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_TARIF_ITEM", value.NumTarifABC)
            cmd.Parameters("@NUM_TARIF_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_HT", value.TarifBaseHT)
            cmd.Parameters("@TARIF_BASE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DISTANCE", value.Distance)
            cmd.Parameters("@DISTANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRIX_KM", value.PrixKM)
            cmd.Parameters("@PRIX_KM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTVA)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FIXE_HT", value.TotalFixeHT)
            cmd.Parameters("@TOTAL_FIXE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FIXE_JOURNALIER", value.TotalFixeJournalierHT)
            cmd.Parameters("@TOTAL_FIXE_JOURNALIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FORMULE_HT", value.TotalCalculerParFormule)
            cmd.Parameters("@TOTAL_FORMULE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORMULE", value.Formule)
            cmd.Parameters("@FORMULE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TOTAL", value.TypeTotal)
            cmd.Parameters("@TYPE_TOTAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORFAIT_LIVR", value.Forfait_Livr)
            cmd.Parameters("@FORFAIT_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE", value.TauxAssurance)
            cmd.Parameters("@TAUX_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@USE_ASSUR_IN_FICHE_ITEM", value.UseAssuranceDefinieInFicheItem)
            cmd.Parameters("@USE_ASSUR_IN_FICHE_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_TRAJET_LIVR", value.NbTrajetLivr)
            cmd.Parameters("@NB_TRAJET_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            ' Must run before LastInsertedId is read, because that property reports the id from
            ' this command's last insert.
            cmd.ExecuteNonQuery()
            ' The new id is the one the database assigned to this command's insert.
            value.IdTarification = CInt(cmd.LastInsertedId)
            ' Gives the child its parent id. InsertTarificationSpecifique inserts only when this
            ' is above 0.
            value.TarificationSpecifique.IdTarification = value.IdTarification
            ' Its return value is not used here, but it also stores the new child id on
            ' value.TarificationSpecifique, so the caller's object carries both ids afterwards.
            TarificationData.InsertTarificationSpecifique(value.TarificationSpecifique)

            ' This is the id the database assigned, also stored on value and on
            ' value.TarificationSpecifique.
            Return value.IdTarification

        Catch ex As MySqlException
            ' Covers failures of the child insert as well, when they reach this point as
            ' MySqlException.
            Throw New Exception("Error request inserting tarification to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Precondition: IdTarification must be above 0. Otherwise no row is written and the current
    ''' IdTarificationSpecifique is returned unchanged. For example, an id of 0 returns whatever
    ''' child id the object already had.
    ''' </summary>
    Public Shared Function InsertTarificationSpecifique(value As TarificationSpecifique) As Integer
        Try
            If value.IdTarification > 0 Then
                ' Reset before the call, so TarificationSpecifiqueData.Insert never receives an id
                ' left over from earlier. The result of that call then replaces it.
                value.IdTarificationSpecifique = 0
                value.IdTarificationSpecifique = TarificationSpecifiqueData.Insert(value)
            End If
            Return value.IdTarificationSpecifique

        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' This method opens no connection. It closes the thread's current conn, which is
            ' Insert's own connection when Insert is the caller.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Fonction Update"
    ''' <summary>
    ''' Updates every parent column except the key, then the child row. Returns the sum of both
    ''' affected-row counts.
    ''' </summary>
    Public Shared Function Update(value As Tarification) As Integer
        Sql = "UPDATE `tarification` SET `TYPE_TARIF_BASE` = @TYPE_TARIF_BASE,`FREQUENCE_TARIF_BASE` = @FREQUENCE_TARIF_BASE,`TARIF_BASE_HT` = @TARIF_BASE_HT,`TAUX_TVA` = @TAUX_TVA,`DISTANCE` = @DISTANCE,`PRIX_KM` = @PRIX_KM, "
        Sql += " `NUM_TARIF_ITEM` = @NUM_TARIF_ITEM, `POURCENTAGE_REDUC` = @POURCENTAGE_REDUC,`TOTAL_FIXE_HT` = @TOTAL_FIXE_HT, `TOTAL_FIXE_JOURNALIER` = @TOTAL_FIXE_JOURNALIER,`TOTAL_FORMULE_HT` = @TOTAL_FORMULE_HT, "
        Sql += " `FORMULE` = @FORMULE,`TYPE_TOTAL` = @TYPE_TOTAL,`FORFAIT_LIVR` = @FORFAIT_LIVR, `TAUX_ASSURANCE` = @TAUX_ASSURANCE, `USE_ASSUR_IN_FICHE_ITEM` = @USE_ASSUR_IN_FICHE_ITEM, `NB_TRAJET_LIVR` = @NB_TRAJET_LIVR,`REMARQUE` = @REMARQUE WHERE `ID_TARIFICATION` = @ID_TARIFICATION "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' Feeds the WHERE clause. If no row has this id, the first count is 0, and the child
            ' update still runs.
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TARIF_BASE", value.TypeTarifBase)
            cmd.Parameters("@TYPE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FREQUENCE_TARIF_BASE", value.FrequenceTarifBase)
            cmd.Parameters("@FREQUENCE_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NUM_TARIF_ITEM", value.NumTarifABC)
            cmd.Parameters("@NUM_TARIF_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_BASE_HT", value.TarifBaseHT)
            cmd.Parameters("@TARIF_BASE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DISTANCE", value.Distance)
            cmd.Parameters("@DISTANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRIX_KM", value.PrixKM)
            cmd.Parameters("@PRIX_KM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_TVA", value.TauxTVA)
            cmd.Parameters("@TAUX_TVA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@POURCENTAGE_REDUC", value.PourcentageReduction)
            cmd.Parameters("@POURCENTAGE_REDUC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FIXE_HT", value.TotalFixeHT)
            cmd.Parameters("@TOTAL_FIXE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FIXE_JOURNALIER", value.TotalFixeJournalierHT)
            cmd.Parameters("@TOTAL_FIXE_JOURNALIER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOTAL_FORMULE_HT", value.TotalCalculerParFormule)
            cmd.Parameters("@TOTAL_FORMULE_HT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORMULE", value.Formule)
            cmd.Parameters("@FORMULE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_TOTAL", value.TypeTotal)
            cmd.Parameters("@TYPE_TOTAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FORFAIT_LIVR", value.Forfait_Livr)
            cmd.Parameters("@FORFAIT_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TAUX_ASSURANCE", value.TauxAssurance)
            cmd.Parameters("@TAUX_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@USE_ASSUR_IN_FICHE_ITEM", value.UseAssuranceDefinieInFicheItem)
            cmd.Parameters("@USE_ASSUR_IN_FICHE_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_TRAJET_LIVR", value.NbTrajetLivr)
            cmd.Parameters("@NB_TRAJET_LIVR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input

            Dim nbLigneAffect As Integer = cmd.ExecuteNonQuery

            ' Skipped inside the helper when the child id is 0 or less. That case adds 0 to the
            ' total.
            Dim nbLigneAffectTarifSpecif As Integer = TarificationData.UpdateTarificationSpecifique(value.TarificationSpecifique)

            ' For example, one parent row and one child row updated give 2. With a child id of 0
            ' the result is 1 + 0 = 1.
            Return (nbLigneAffect + nbLigneAffectTarifSpecif)
        Catch ex As MySqlException
            ' ToString puts the exception type and stack trace into the message, unlike the Get
            ' methods, which keep only Message.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 without touching the database when the child id is 0 or less. Otherwise it returns
    ''' the count from TarificationSpecifiqueData.Update.
    ''' </summary>
    Public Shared Function UpdateTarificationSpecifique(value As TarificationSpecifique) As Integer
        Try
            Dim nbLigneAffect As Integer = 0
            If value.IdTarificationSpecifique > 0 Then
                nbLigneAffect = TarificationSpecifiqueData.Update(value)
            End If
            Return nbLigneAffect
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.Message)
        Finally
            ' Opens no connection of its own, so when Update calls it, this closes Update's
            ' connection, whose statement has already run.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Fonction Delete"


    ''' <summary>
    ''' Deletes the parent by value.IdTarification, then the child by
    ''' value.TarificationSpecifique.IdTarificationSpecifique. The two ids come from the object and
    ''' are not checked against each other.
    ''' </summary>
    Public Shared Function Delete(value As Tarification) As Integer
        Dim sql As String = "DELETE FROM `tarification` WHERE `ID_TARIFICATION` = @ID_TARIFICATION "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", value.IdTarification)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

            Dim nbLigneAffect As Integer = cmd.ExecuteNonQuery
            ' Closed here because DeleteTarificationSpecifique opens a new connection and stores
            ' it in the same conn field. The Finally below then receives that second connection.
            ModuleConnectManager.FermeConnection(conn)

            ' Deletes only the one child row whose key is on the object. If that key matches no
            ' row, 0 is added.
            Dim nbLigneAffectTarifSpecif As Integer = TarificationData.DeleteTarificationSpecifique(value.TarificationSpecifique)

            ' For example, one parent row and one child row give 2, and a parent whose child key
            ' matches nothing gives 1.
            Return (nbLigneAffect + nbLigneAffectTarifSpecif)
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Unlike Delete, the child rows are found by parent id, so every `tarification_specifique` row
    ''' of that tarification is removed.
    ''' </summary>
    Public Shared Function DeleteById(_id As Integer) As Integer
        Dim sql As String = "DELETE FROM `tarification` WHERE `ID_TARIFICATION` = @ID_TARIFICATION "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", _id)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input
            Dim nbLigneAffect As Integer = cmd.ExecuteNonQuery

            ModuleConnectManager.FermeConnection(conn)
            ' Can count more than 1. With two child rows for the id, the method returns 1 + 2 = 3.
            Dim nbLigneAffectTarifSpecif As Integer = TarificationData.DeleteTarificationSpecifiqueByIdTarification(_id)

            Return (nbLigneAffect + nbLigneAffectTarifSpecif)
        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by the child's own key, so at most the one row with that key is removed.
    ''' </summary>
    Public Shared Function DeleteTarificationSpecifique(value As TarificationSpecifique) As Integer
        Dim sql As String = "DELETE FROM `tarification_specifique` WHERE `ID_TARIFICATION_SPECIF` = @ID_TARIFICATION_SPECIF "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            cmd.Parameters.AddWithValue("@ID_TARIFICATION_SPECIF", value.IdTarificationSpecifique)
            cmd.Parameters("@ID_TARIFICATION_SPECIF").Direction = ParameterDirection.Input

            ' The Finally still runs after Return, so the connection is closed before the caller
            ' gets the count.
            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Matches every child row that points to the given tarification, not one row by its own key.
    ''' </summary>
    Public Shared Function DeleteTarificationSpecifiqueByIdTarification(_id As Integer) As Integer
        Dim sql As String = "DELETE FROM `tarification_specifique` WHERE `ID_TARIFICATION` = @ID_TARIFICATION "
        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            cmd.Parameters.AddWithValue("@ID_TARIFICATION", _id)
            cmd.Parameters("@ID_TARIFICATION").Direction = ParameterDirection.Input

            Return cmd.ExecuteNonQuery

        Catch ex As MySqlException
            Throw New Exception("Error request delete to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Fonction GetMaxId"
    ''' <summary>
    ''' MAX always yields exactly one row. On an empty table its value is NULL, and the result
    ''' stays 0.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim _id As Integer

        ' The MAX_ID alias is the name both GetOrdinal and GetInt32 look up below.
        Dim sql As String = "SELECT MAX(`ID_TARIFICATION`) AS MAX_ID FROM `tarification`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' MAX returns a single row, so this loop body runs once. If no row came back, _id
            ' would keep its default of 0.
            While dr.Read()
                ' Tested first because GetInt32 throws on the NULL that MAX gives for an empty
                ' table.
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    _id = dr.GetInt32("MAX_ID")
                End If
            End While

            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetMaxId, for `tarification_specifique`. An empty table again gives 0.
    ''' </summary>
    Public Shared Function GetMaxIdTarificationSpecifique() As Integer
        Dim _id As Integer

        Dim sql As String = "SELECT MAX(`ID_TARIFICATION_SPECIF`) AS MAX_ID FROM `tarification_specifique`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, sql)
            ' Reuses the thread's dr field, like GetMaxId. Calls made one after another on the
            ' same thread each replace it.
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            While dr.Read()
                If Not dr.IsDBNull(dr.GetOrdinal("MAX_ID")) Then
                    _id = dr.GetInt32("MAX_ID")
                End If
            End While

            Return _id
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region
End Class
