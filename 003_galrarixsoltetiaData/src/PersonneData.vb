Imports System
Imports System.Drawing
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Shared data access for people. Each person is stored as an `item` row plus a `personne` row,
''' a base rate row and an address row, all linked by ID_ITEM. Every method opens its own
''' connection from InitialiseConnectionInXmlFile and closes it with FermeConnection.
''' </summary>
Public Class PersonneData

    ''' <summary>
    ''' InfoConn is a single InfoConnection created when the class is first used; being Shared and
    ''' not ThreadStatic, every thread sees the same instance.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    '--------------------------- Variables globales ---------------------------------------
    Private Const m_NomTable1 As String = "`personne`"
    ''' <summary>
    ''' The table names carry MySQL backquotes inside the string itself, so each constant can be
    ''' pasted straight into statement text, for example m_NomTable2 holds the quoted item table
    ''' name.
    ''' </summary>
    Private Const m_NomTable2 As String = "`item`"
    Private Const m_NomTable3 As String = "`tarif_base_item`"
    Private Const m_NomTable4 As String = "`adresse`"


    ''' <summary>
    ''' The connection, command and reader live in shared fields, one set per thread. Each call
    ''' overwrites the ones left by the previous call on that thread, and each Finally closes
    ''' whatever conn refers to at that moment.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    ''' <summary>
    ''' Each statement-running method assigns conn just before use and its Finally reads it back;
    ''' when Insert calls InsertDetail, the inner call assigns conn too, so Insert's own Finally
    ''' later receives the connection InsertDetail opened.
    ''' </summary>
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    ''' <summary>
    ''' cmd is replaced by every statement-running method on this thread, and the parameter blocks
    ''' fill the command just created, so no other method of this class may run on the same thread
    ''' between CreateCommande and the execute call.
    ''' </summary>
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' sql2, conn2, cmd2, ad and ds lack the ThreadStatic attribute, so unlike Sql, conn and cmd
    ''' each of them is one copy shared by every thread that touches the class.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' dr is the reader the getters pass into the mappers, so during those calls dr and the _dr
    ''' parameter name the same object and both sit on the same current row.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    ''' <summary>
    ''' dr2 has no ThreadStatic attribute, so one copy serves all threads.
    ''' </summary>
    Private Shared dr2 As MySqlDataReader

    '------------------------------------ GETTERs ----------------------------------------------------

    Public Shared Function GetPersonneList() As CoreStd.PersonneList
        ' Inner joins drop any person that lacks a matching item, base rate row or address
        ' row. Such a person is absent from the list rather than returned half-filled.
        Sql = "SELECT * FROM `personne`"
        ' Joining on the ID_ITEM of the personne table makes every joined table contribute only
        ' rows whose ID_ITEM equals the person's, which is why all the ID_ITEM columns in one
        ' result row hold the same number.
        Sql = Sql & " INNER JOIN `item` ON `item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        ' Rates and addresses are matched only by ID_ITEM, not by the ID_TARIF_BASE or
        ' ID_ADRESSE_BIEN values stored on the person's own row.
        Sql = Sql & " INNER JOIN `tarif_base_item` ON `tarif_base_item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        ' A person with two address rows and two rate rows appears 2 × 2 = 4 times, once per
        ' joined combination.
        Sql = Sql & " INNER JOIN `adresse` ON `adresse`.`ID_ITEM` = `personne`.`ID_ITEM` "
        ' The group condition sits in the ON clause of the last inner join, which filters the
        ' same as a WHERE. Only items with ID_GROUP 4 are listed.
        Sql = Sql & " AND `item`.`ID_GROUP` = " & ItemGroupTypeEnum.Personne
        ' ORDRE_AFFICHAGE sets the order in which the list is returned.
        Sql = Sql & " ORDER BY `item`.`ORDRE_AFFICHAGE` ASC "
        ' The statement is built before the Try, so only connecting, executing and mapping errors
        ' pass through the Catch and Finally below.
        Try
            ' Each method opens its own connection here and closes it in Finally, whether it
            ' returns or throws.
            conn = InitialiseConnectionInXmlFile(True)
            ' Sql is a ThreadStatic field, so another thread building its own query cannot
            ' overwrite the text between the concatenations above and this call.
            cmd = CreateCommande(conn, Sql)
            ' The reader is consumed while conn is still open; mapping has to finish inside the
            ' Try because the Finally closes the connection the rows come from.
            dr = ExecuteSelectRequete(cmd)
            ' Every row is turned into an object here, including reading any photo file from disk,
            ' before anything is handed back to the caller.
            Dim liste As PersonneList = CreateListObjPersonne(dr)
            ' The reader is closed before returning; the Finally closes the connection itself.
            CloseDataReader(dr)
            ' The list to return is fixed before the Finally runs, so closing the connection
            ' afterwards cannot alter what the caller receives.
            Return liste
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped, into a plain Exception carrying its message;
            ' other exceptions reach the caller unchanged.
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            ' If InitialiseConnectionInXmlFile threw, conn was never reassigned in this call and
            ' still holds whatever the previous call on this thread left there, and that is what
            ' gets passed to FermeConnection.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same joins, group condition and ORDER BY as GetPersonneList and maps with the
    ''' same CreateListObjPersonne, so its result has the same shape: one Personne per joined row,
    ''' ordered by ORDRE_AFFICHAGE.
    ''' </summary>
    Public Shared Function GetPersonneListByFiltre(_filtre As CoreStd.ItemFiltre) As CoreStd.PersonneList
        Sql = "SELECT * FROM `personne`"
        Sql = Sql & " INNER JOIN `item` ON `item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        Sql = Sql & " INNER JOIN `tarif_base_item` ON `tarif_base_item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        Sql = Sql & " INNER JOIN `adresse` ON `adresse`.`ID_ITEM` = `personne`.`ID_ITEM` "
        Sql = Sql & " AND `item`.`ID_GROUP` = " & ItemGroupTypeEnum.Personne
        Sql = Sql & " ORDER BY `item`.`ORDRE_AFFICHAGE` ASC "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' CreateListObjPersonne rethrows any mapping error, so a single unreadable row makes
            ' the whole call fail and no list is returned.
            Dim liste As PersonneList = CreateListObjPersonne(dr)
            ' This close runs only on the success path; when the mapper throws, control skips this
            ' line and goes to the Catch or straight to the Finally.
            CloseDataReader(dr)
            Return liste
        Catch ex As MySqlException
            ' An exception raised by Image.FromFile while loading a photo is not a MySqlException,
            ' so it is not caught here and reaches the caller exactly as thrown.
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one person by item id; whenever it does not throw it returns a Personne object,
    ''' even when the id matches no row or belongs to an item of another group.
    ''' </summary>
    Public Shared Function GetPersonneByIdItem(_idItem As Integer) As CoreStd.Personne
        Sql = "SELECT * FROM `personne`"
        Sql = Sql & " INNER JOIN `item` ON `item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        ' The same id is repeated on each join, so every joined table is narrowed to that one
        ' item.
        Sql = Sql & " AND `item`.`ID_ITEM` = " & _idItem
        ' The rate row is joined on the same key, so a person without a rate row produces no
        ' result row and the mapper then returns a default Personne.
        Sql = Sql & " INNER JOIN `tarif_base_item` ON `tarif_base_item`.`ID_ITEM` = `personne`.`ID_ITEM` "
        ' Being an Integer, _idItem is written into the text as plain digits, so an id of 12
        ' yields a condition ending in ID_ITEM = 12 on each of the three joins.
        Sql = Sql & " AND `tarif_base_item`.`ID_ITEM` = " & _idItem
        ' The address join works the same way: a person whose address row is missing makes the
        ' whole lookup come back empty.
        Sql = Sql & " INNER JOIN `adresse` ON `adresse`.`ID_ITEM` = `personne`.`ID_ITEM` "
        Sql = Sql & " AND `adresse`.`ID_ITEM` = " & _idItem
        ' ID_GROUP 4 is required here too, so an item of any other group returns no row.
        Sql = Sql & " AND `item`.`ID_GROUP` = " & ItemGroupTypeEnum.Personne
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The statement has no ORDER BY, so when several joined rows come back, which one is
            ' read last, and therefore wins in CreateSingleObjPersonne, depends on the order MySQL
            ' happens to return them.
            dr = ExecuteSelectRequete(cmd)
            ' With no matching row this returns a default Personne, not Nothing; see
            ' CreateSingleObjPersonne.
            Dim unePersonne As Personne = CreateSingleObjPersonne(dr)
            ' Reached only when mapping succeeded; the reader is closed here and the connection
            ' that produced it is closed afterwards in the Finally.
            CloseDataReader(dr)
            Return unePersonne
        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds one Personne per joined row and fills its address and base rates from that same
    ''' row. A NULL column gives Nothing or an empty string for text, 0 for a number, False for
    ''' a flag and Date.MinValue for the birth date.
    ''' </summary>
    Private Shared Function CreateListObjPersonne(_dr As MySqlDataReader) As CoreStd.PersonneList
        ' The Try only rethrows and adds no handling, so an exception from Read, from a typed
        ' getter or from Image.FromFile leaves the method exactly as it was raised.
        Try
            Dim ls As New PersonneList
            If Not _dr Is Nothing Then
                ' A fresh Personne is created on each iteration, so nothing set while reading one
                ' row can leak into the next, unlike CreateSingleObjPersonne, which keeps reusing
                ' one object.
                While _dr.Read()
                    Dim i As New Personne
                    ' The query joins four tables with SELECT *, so some names, such as
                    ' ID_ITEM and REMARQUE, exist in more than one table. Each read by name
                    ' returns a single one of those columns.
                    i.IdItem = _dr.GetInt32("ID_ITEM")
                    ' A NULL label becomes Nothing rather than an empty string, as do REFERENCE
                    ' and IMMATRICULATION, so code reading these properties must allow for
                    ' Nothing.
                    If Not _dr.Item("LIBELLE") Is System.DBNull.Value Then i.Libelle = _dr.GetString("LIBELLE") Else i.Libelle = Nothing
                    If Not _dr.Item("REFERENCE") Is System.DBNull.Value Then i.Reference = _dr.GetString("REFERENCE") Else i.Reference = Nothing
                    If Not _dr.Item("IMMATRICULATION") Is System.DBNull.Value Then i.Immatriculation = _dr.GetString("IMMATRICULATION") Else i.Immatriculation = Nothing
                    ' Activity and group are kept only as a pair: if either is 0 or less, both
                    ' become 0. For example, ID_ACTIVITE 3 with ID_GROUP 0 gives 0 and 0. A
                    ' NULL in either column throws and the error reaches the caller.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        ' ID_ACTIVITE and ID_GROUP are read a second time here; the test just
                        ' above has already shown both to be positive.
                        i.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        i.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        i.IdActiviteType = 0
                        i.IdItemGroup = 0
                    End If
                    ' A NULL in ETAT_LOC reads as False.
                    If Not _dr.Item("ETAT_LOC") Is System.DBNull.Value Then i.EtatLocation = _dr.GetBoolean("ETAT_LOC") Else i.EtatLocation = False
                    ' ORDRE_AFFICHAGE, STOCK_ALLOW_NEGATIF, ID_KEY, TYPE_PERSONNE and the id
                    ' columns below are read without a DBNull check. A NULL in any of them
                    ' throws and the error reaches the caller.
                    i.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    ' These three text columns map NULL to String.Empty, unlike LIBELLE, REFERENCE
                    ' and IMMATRICULATION above, which map it to Nothing.
                    If Not _dr.Item("PATH_IMG") Is System.DBNull.Value Then i.PathImageItem = _dr.GetString("PATH_IMG") Else i.PathImageItem = String.Empty
                    If Not _dr.Item("DESCRIPTION_COURTE") Is System.DBNull.Value Then i.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE") Else i.DescriptionCourte = String.Empty
                    If Not _dr.Item("DESCRIPTION_LONGUE") Is System.DBNull.Value Then i.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE") Else i.DescriptionLongue = String.Empty
                    ' A NULL stock quantity reads as 0.
                    If Not _dr.Item("STOCK_QTY") Is System.DBNull.Value Then i.StockQty = _dr.GetDecimal("STOCK_QTY") Else i.StockQty = 0
                    i.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")
                    ' Neither InsertDetail nor UpdateDetail sends idKey back to the database, so
                    ' the value read here only informs the caller.
                    i.idKey = _dr.GetInt32("ID_KEY")
                    ' TYPE_PERSONNE is read as Int16, and both InsertDetail and UpdateDetail write
                    ' IdTypePersonne back to the same column.
                    i.IdTypePersonne = _dr.GetInt16("TYPE_PERSONNE")
                    ' The rate id is set here and the same column is read into the same property
                    ' again when the rate block starts further down, leaving the value unchanged.
                    i.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    i.AdressePersonne.IdAdresse = _dr.GetInt32("ID_ADRESSE_BIEN")

                    ' The person's remark is read by name; the address remark further down is read
                    ' instead through the ordinal that GetLastOrdinal returns for REMARQUE.
                    If Not _dr.Item("REMARQUE") Is System.DBNull.Value Then i.Remarque = _dr.GetString("REMARQUE") Else i.Remarque = Nothing
                    ' CHEMIN_PHOTO replaces the PATH_IMG value read above; the image below is
                    ' loaded from this path. A NULL here gives an empty path.
                    If Not _dr.Item("CHEMIN_PHOTO") Is System.DBNull.Value Then i.PathImageItem = _dr.GetString("CHEMIN_PHOTO") Else i.PathImageItem = ""
                    ' File.Exists is False for an empty path, so a missing photo leaves
                    ' ImageItem as Nothing. Image.FromFile keeps the file open until the Image
                    ' is disposed. A file that is not a valid image throws, and the error
                    ' reaches the caller.
                    If System.IO.File.Exists(i.PathImageItem) Then i.ImageItem = Image.FromFile(i.PathImageItem) Else i.ImageItem = Nothing
                    ' LitColonnesPersonne fills Nom, Prenom, the function, the birth date and
                    ' every flag on the person from the current row; it runs before the address
                    ' block, which reads NOM and PRENOM by name again.
                    LitColonnesPersonne(_dr, i)

                    ' ID_ADRESSE replaces the ID_ADRESSE_BIEN value set a few lines above. The
                    ' object keeps this later assignment.
                    i.AdressePersonne.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    ' Because the join conditions make every ID_ITEM in the row equal, this gives
                    ' the address the same id as i.IdItem; a person whose item is 12 gets
                    ' AdressePersonne.IdItem 12.
                    i.AdressePersonne.IdItem = _dr.GetInt32("ID_ITEM")
                    ' ID_CLIENT, ID_EVT, ID_CHANTIER, ID_AGENCE and the CIVILITE column below are
                    ' read without a DBNull test, so a NULL in any of them throws and the list
                    ' call fails.
                    i.AdressePersonne.IdClient = _dr.GetInt32("ID_CLIENT")
                    i.AdressePersonne.IdEvt = _dr.GetInt32("ID_EVT")
                    i.AdressePersonne.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    i.AdressePersonne.IdAgence = _dr.GetInt32("ID_AGENCE")
                    ' This line and several below test _dr but read through the shared dr field;
                    ' in the getters dr is the very reader passed in as _dr, so both refer to the
                    ' same current row.
                    If Not _dr.Item("RAISON_SOCIAL") Is System.DBNull.Value Then i.AdressePersonne.RaisonSocial = dr.GetString("RAISON_SOCIAL") Else i.AdressePersonne.RaisonSocial = Nothing
                    i.AdressePersonne.Civilite = _dr.GetInt16("CIVILITE")
                    ' Read by name, NOM and PRENOM return the same values that LitColonnesPersonne
                    ' just stored in i.Nom and i.Prenom, so the person and its address end up with
                    ' identical names.
                    If Not _dr.Item("NOM") Is System.DBNull.Value Then i.AdressePersonne.Nom = _dr.GetString("NOM") Else i.AdressePersonne.Nom = Nothing
                    If Not _dr.Item("PRENOM") Is System.DBNull.Value Then i.AdressePersonne.Prenom = _dr.GetString("PRENOM") Else i.AdressePersonne.Prenom = Nothing
                    If Not _dr.Item("ADRESSE1") Is System.DBNull.Value Then i.AdressePersonne.AdresseLigne1 = _dr.GetString("ADRESSE1") Else i.AdressePersonne.AdresseLigne1 = Nothing
                    If Not _dr.Item("ADRESSE2") Is System.DBNull.Value Then i.AdressePersonne.AdresseLigne2 = _dr.GetString("ADRESSE2") Else i.AdressePersonne.AdresseLigne2 = Nothing
                    ' The postal code is kept as text, so a code beginning with 0 keeps that
                    ' leading digit.
                    If Not _dr.Item("CP") Is System.DBNull.Value Then i.AdressePersonne.CodePostal = _dr.GetString("CP") Else i.AdressePersonne.CodePostal = Nothing
                    If Not _dr.Item("VILLE") Is System.DBNull.Value Then i.AdressePersonne.Ville = dr.GetString("VILLE") Else i.AdressePersonne.Ville = Nothing
                    If Not _dr.Item("TEL1") Is System.DBNull.Value Then i.AdressePersonne.Tel1 = _dr.GetString("TEL1") Else i.AdressePersonne.Tel1 = Nothing
                    If Not _dr.Item("TEL2") Is System.DBNull.Value Then i.AdressePersonne.Tel2 = _dr.GetString("TEL2") Else i.AdressePersonne.Tel2 = Nothing
                    If Not _dr.Item("TEL3") Is System.DBNull.Value Then i.AdressePersonne.tel3 = _dr.GetString("TEL3") Else i.AdressePersonne.tel3 = Nothing
                    If Not _dr.Item("FAX") Is System.DBNull.Value Then i.AdressePersonne.Fax = _dr.GetString("FAX") Else i.AdressePersonne.Fax = Nothing
                    If Not _dr.Item("MAIL1") Is System.DBNull.Value Then i.AdressePersonne.Email1 = _dr.GetString("MAIL1") Else i.AdressePersonne.Email1 = Nothing
                    If Not _dr.Item("MAIL2") Is System.DBNull.Value Then i.AdressePersonne.Email2 = _dr.GetString("MAIL2") Else i.AdressePersonne.Email2 = Nothing
                    ' ID_DEPARTEMENT, ID_REGION and ID_PAYS are read as Int16 with no DBNull test;
                    ' a NULL in any of them throws.
                    i.AdressePersonne.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    i.AdressePersonne.IdRegion = _dr.GetInt16("ID_REGION")
                    i.AdressePersonne.IdPays = _dr.GetInt16("ID_PAYS")
                    ' Coordinates are kept as strings exactly as stored, with no numeric parsing
                    ' or range check on latitude or longitude.
                    If Not _dr.Item("GPS_LATITUDE") Is System.DBNull.Value Then i.AdressePersonne.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE") Else i.AdressePersonne.GPS_Coordonnees.Latitude = Nothing
                    If Not _dr.Item("GPS_LONGITUDE") Is System.DBNull.Value Then i.AdressePersonne.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE") Else i.AdressePersonne.GPS_Coordonnees.Longitude = Nothing
                    If Not _dr.Item("PORTE") Is System.DBNull.Value Then i.AdressePersonne.Porte = dr.GetString("PORTE") Else i.AdressePersonne.Porte = Nothing
                    If Not _dr.Item("ETAGE") Is System.DBNull.Value Then i.AdressePersonne.Etage = dr.GetString("ETAGE") Else i.AdressePersonne.Etage = Nothing
                    If Not _dr.Item("BATIMENT") Is System.DBNull.Value Then i.AdressePersonne.Batiment = dr.GetString("BATIMENT") Else i.AdressePersonne.Batiment = Nothing
                    If Not _dr.Item("ESCALIER") Is System.DBNull.Value Then i.AdressePersonne.Escalier = dr.GetString("ESCALIER") Else i.AdressePersonne.Escalier = Nothing
                    If Not _dr.Item("NOM_LIEU") Is System.DBNull.Value Then i.AdressePersonne.NomLieu = dr.GetString("NOM_LIEU") Else i.AdressePersonne.NomLieu = Nothing
                    ' The address remark is located by the ordinal GetLastOrdinal gives for
                    ' REMARQUE and then read by index, unlike the person's remark, which is read
                    ' by name.
                    Dim idxRemarqueAdresse As Integer = GetLastOrdinal(_dr, "REMARQUE")
                    ' A NULL at that ordinal gives Nothing, the same rule as the other address
                    ' text columns.
                    If Not _dr.IsDBNull(idxRemarqueAdresse) Then i.AdressePersonne.Remarque = _dr.GetString(idxRemarqueAdresse) Else i.AdressePersonne.Remarque = Nothing

                    i.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' As with the address, any ID_ITEM column yields the person's own item id,
                    ' which links the rate object back to i.IdItem.
                    i.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")
                    ' Every NULL rate in tiers A, B and C reads as 0, so a stored 0 cannot be
                    ' told apart from a rate never set.
                    If Not _dr.Item("TARIF_DEMI_H_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A") Else i.TarifBaseItem.Tarif_DemiH_A = 0
                    If Not _dr.Item("TARIF_1H_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A") Else i.TarifBaseItem.Tarif_1H_A = 0
                    If Not _dr.Item("TARIF_DEMI_J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A") Else i.TarifBaseItem.Tarif_DemiJ_A = 0
                    If Not _dr.Item("TARIF_1J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A") Else i.TarifBaseItem.Tarif_1J_A = 0
                    If Not _dr.Item("TARIF_2J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A") Else i.TarifBaseItem.Tarif_2J_A = 0
                    If Not _dr.Item("TARIF_3J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A") Else i.TarifBaseItem.Tarif_3J_A = 0
                    If Not _dr.Item("TARIF_4J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A") Else i.TarifBaseItem.Tarif_4J_A = 0
                    If Not _dr.Item("TARIF_5J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A") Else i.TarifBaseItem.Tarif_5J_A = 0
                    If Not _dr.Item("TARIF_WE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A") Else i.TarifBaseItem.Tarif_Weekend_A = 0
                    If Not _dr.Item("TARIF_SEMAINE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A") Else i.TarifBaseItem.Tarif_Semaine_A = 0
                    If Not _dr.Item("TARIF_MOIS_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A") Else i.TarifBaseItem.Tarif_Mois_A = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A") Else i.TarifBaseItem.Tarif_Trimestre_A = 0
                    If Not _dr.Item("TARIF_ANNEE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A") Else i.TarifBaseItem.Tarif_Annee_A = 0
                    ' Tier B covers the same thirteen periods as tier A, from TARIF_DEMI_H_B
                    ' through TARIF_ANNEE_B, each NULL reading as 0.
                    If Not _dr.Item("TARIF_DEMI_H_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B") Else i.TarifBaseItem.Tarif_DemiH_B = 0
                    If Not _dr.Item("TARIF_1H_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B") Else i.TarifBaseItem.Tarif_1H_B = 0
                    If Not _dr.Item("TARIF_DEMI_J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B") Else i.TarifBaseItem.Tarif_DemiJ_B = 0
                    If Not _dr.Item("TARIF_1J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B") Else i.TarifBaseItem.Tarif_1J_B = 0
                    If Not _dr.Item("TARIF_2J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B") Else i.TarifBaseItem.Tarif_2J_B = 0
                    If Not _dr.Item("TARIF_3J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B") Else i.TarifBaseItem.Tarif_3J_B = 0
                    If Not _dr.Item("TARIF_4J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B") Else i.TarifBaseItem.Tarif_4J_B = 0
                    If Not _dr.Item("TARIF_5J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B") Else i.TarifBaseItem.Tarif_5J_B = 0
                    If Not _dr.Item("TARIF_WE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B") Else i.TarifBaseItem.Tarif_Weekend_B = 0
                    If Not _dr.Item("TARIF_SEMAINE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B") Else i.TarifBaseItem.Tarif_Semaine_B = 0
                    If Not _dr.Item("TARIF_MOIS_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B") Else i.TarifBaseItem.Tarif_Mois_B = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B") Else i.TarifBaseItem.Tarif_Trimestre_B = 0
                    If Not _dr.Item("TARIF_ANNEE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B") Else i.TarifBaseItem.Tarif_Annee_B = 0
                    ' Tier C repeats the same thirteen columns with the C suffix, so the three
                    ' tiers give 13 × 3 = 39 rate values in all.
                    If Not _dr.Item("TARIF_DEMI_H_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C") Else i.TarifBaseItem.Tarif_DemiH_C = 0
                    If Not _dr.Item("TARIF_1H_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C") Else i.TarifBaseItem.Tarif_1H_C = 0
                    If Not _dr.Item("TARIF_DEMI_J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C") Else i.TarifBaseItem.Tarif_DemiJ_C = 0
                    If Not _dr.Item("TARIF_1J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C") Else i.TarifBaseItem.Tarif_1J_C = 0
                    If Not _dr.Item("TARIF_2J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C") Else i.TarifBaseItem.Tarif_2J_C = 0
                    If Not _dr.Item("TARIF_3J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C") Else i.TarifBaseItem.Tarif_3J_C = 0
                    If Not _dr.Item("TARIF_4J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C") Else i.TarifBaseItem.Tarif_4J_C = 0
                    If Not _dr.Item("TARIF_5J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C") Else i.TarifBaseItem.Tarif_5J_C = 0
                    If Not _dr.Item("TARIF_WE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C") Else i.TarifBaseItem.Tarif_Weekend_C = 0
                    If Not _dr.Item("TARIF_SEMAINE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C") Else i.TarifBaseItem.Tarif_Semaine_C = 0
                    If Not _dr.Item("TARIF_MOIS_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C") Else i.TarifBaseItem.Tarif_Mois_C = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C") Else i.TarifBaseItem.Tarif_Trimestre_C = 0
                    If Not _dr.Item("TARIF_ANNEE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C") Else i.TarifBaseItem.Tarif_Annee_C = 0
                    ' The LLD amounts are decimals and follow the same NULL-to-0 rule as the
                    ' rates.
                    If Not _dr.Item("LLD_LOYER_1") Is System.DBNull.Value Then i.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1") Else i.TarifBaseItem.LLD_1erLoyer = 0
                    If Not _dr.Item("LLD_LOYER_SUIVANT") Is System.DBNull.Value Then i.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT") Else i.TarifBaseItem.LLD_LoyerSuivant = 0
                    ' LLD_NB_LOYER is read as a decimal and narrowed with Convert.ToInt16.
                    ' That call rounds halves to the even neighbour (12.5 gives 12, 13.5 gives
                    ' 14) and throws OverflowException above 32767, and the error reaches the
                    ' caller.
                    If Not _dr.Item("LLD_NB_LOYER") Is System.DBNull.Value Then i.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER")) Else i.TarifBaseItem.LLD_NbLoyer = 0
                    If Not _dr.Item("LLD_OPTION_ACHAT") Is System.DBNull.Value Then i.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT") Else i.TarifBaseItem.LLD_OptionAchat = 0
                    ' REMARQUE is read by name a second time; the name resolves to the same column
                    ' as the first read, so i.Remarque keeps the value it already had.
                    If Not _dr.Item("REMARQUE") Is System.DBNull.Value Then i.Remarque = _dr.GetString("REMARQUE") Else i.Remarque = Nothing

                    ' The object joins the list only after every column read for its row
                    ' succeeded; a throw earlier in the row keeps it out.
                    ls.Add(i)
                End While
            End If
            ' A Nothing reader, or one with no rows, gives an empty list rather than Nothing.
            Return ls
        Catch ex As Exception
            ' Any failure while mapping any row discards the rows already read. The caller
            ' gets the error, not a partial list.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads the person's own columns of `personne` (names, function, birth date and the language,
    ''' permit and diploma flags), for both mappers.
    ''' </summary>
    Private Shared Sub LitColonnesPersonne(_dr As MySqlDataReader, i As CoreStd.Personne)
        ' Called by both mappers for the row the reader currently sits on; it never calls Read, so
        ' its callers control which row is mapped.
        If Not _dr.Item("NOM") Is System.DBNull.Value Then i.Nom = _dr.GetString("NOM") Else i.Nom = Nothing
        If Not _dr.Item("PRENOM") Is System.DBNull.Value Then i.Prenom = _dr.GetString("PRENOM") Else i.Prenom = Nothing
        ' A NULL function id becomes 0, the same default used for the numeric rate columns.
        If Not _dr.Item("ID_FONCTION") Is System.DBNull.Value Then i.IdFonctionPersonne = _dr.GetInt16("ID_FONCTION") Else i.IdFonctionPersonne = 0
        ' A VB Date cannot hold Nothing, so a NULL birth date becomes Date.MinValue, and
        ' InsertDetail and UpdateDetail later send that date back unchanged.
        If Not _dr.Item("DATE_NAISSANCE") Is System.DBNull.Value Then i.DateNaissance = _dr.GetDateTime("DATE_NAISSANCE") Else i.DateNaissance = Date.MinValue
        ' The twelve language flags cover FR, EN, ES and DE, each with LU, ECRIT and PARLER, and a
        ' NULL in any of them reads as False.
        If Not _dr.Item("FR_LU") Is System.DBNull.Value Then i.FR_Lecture_OK = _dr.GetBoolean("FR_LU") Else i.FR_Lecture_OK = False
        If Not _dr.Item("FR_ECRIT") Is System.DBNull.Value Then i.FR_Ecriture_OK = _dr.GetBoolean("FR_ECRIT") Else i.FR_Ecriture_OK = False
        If Not _dr.Item("FR_PARLER") Is System.DBNull.Value Then i.FR_Parler_OK = _dr.GetBoolean("FR_PARLER") Else i.FR_Parler_OK = False
        If Not _dr.Item("EN_LU") Is System.DBNull.Value Then i.EN_Lecture_OK = _dr.GetBoolean("EN_LU") Else i.EN_Lecture_OK = False
        If Not _dr.Item("EN_ECRIT") Is System.DBNull.Value Then i.EN_Ecriture_OK = _dr.GetBoolean("EN_ECRIT") Else i.EN_Ecriture_OK = False
        If Not _dr.Item("EN_PARLER") Is System.DBNull.Value Then i.EN_Parler_OK = _dr.GetBoolean("EN_PARLER") Else i.EN_Parler_OK = False
        If Not _dr.Item("ES_LU") Is System.DBNull.Value Then i.ES_Lecture_OK = _dr.GetBoolean("ES_LU") Else i.ES_Lecture_OK = False
        If Not _dr.Item("ES_ECRIT") Is System.DBNull.Value Then i.ES_Ecriture_OK = _dr.GetBoolean("ES_ECRIT") Else i.ES_Ecriture_OK = False
        If Not _dr.Item("ES_PARLER") Is System.DBNull.Value Then i.ES_Parler_OK = _dr.GetBoolean("ES_PARLER") Else i.ES_Parler_OK = False
        If Not _dr.Item("DE_LU") Is System.DBNull.Value Then i.DE_Lecture_OK = _dr.GetBoolean("DE_LU") Else i.DE_Lecture_OK = False
        If Not _dr.Item("DE_ECRIT") Is System.DBNull.Value Then i.DE_Ecriture_OK = _dr.GetBoolean("DE_ECRIT") Else i.DE_Ecriture_OK = False
        If Not _dr.Item("DE_PARLER") Is System.DBNull.Value Then i.DE_Parler_OK = _dr.GetBoolean("DE_PARLER") Else i.DE_Parler_OK = False
        ' The four PERMIS flags, A to D, follow the same NULL-to-False rule.
        If Not _dr.Item("PERMIS_A") Is System.DBNull.Value Then i.Permis_A_OK = _dr.GetBoolean("PERMIS_A") Else i.Permis_A_OK = False
        If Not _dr.Item("PERMIS_B") Is System.DBNull.Value Then i.Permis_B_OK = _dr.GetBoolean("PERMIS_B") Else i.Permis_B_OK = False
        If Not _dr.Item("PERMIS_C") Is System.DBNull.Value Then i.Permis_C_OK = _dr.GetBoolean("PERMIS_C") Else i.Permis_C_OK = False
        If Not _dr.Item("PERMIS_D") Is System.DBNull.Value Then i.Permis_D_OK = _dr.GetBoolean("PERMIS_D") Else i.Permis_D_OK = False
        ' CACES_1 to CACES_6 are read the same way, six flags in all.
        If Not _dr.Item("CACES_1") Is System.DBNull.Value Then i.Permis_CACES1_OK = _dr.GetBoolean("CACES_1") Else i.Permis_CACES1_OK = False
        If Not _dr.Item("CACES_2") Is System.DBNull.Value Then i.Permis_CACES2_OK = _dr.GetBoolean("CACES_2") Else i.Permis_CACES2_OK = False
        If Not _dr.Item("CACES_3") Is System.DBNull.Value Then i.Permis_CACES3_OK = _dr.GetBoolean("CACES_3") Else i.Permis_CACES3_OK = False
        If Not _dr.Item("CACES_4") Is System.DBNull.Value Then i.Permis_CACES4_OK = _dr.GetBoolean("CACES_4") Else i.Permis_CACES4_OK = False
        If Not _dr.Item("CACES_5") Is System.DBNull.Value Then i.Permis_CACES5_OK = _dr.GetBoolean("CACES_5") Else i.Permis_CACES5_OK = False
        If Not _dr.Item("CACES_6") Is System.DBNull.Value Then i.Permis_CACES6_OK = _dr.GetBoolean("CACES_6") Else i.Permis_CACES6_OK = False
        ' The three VOL columns map onto the Permis_Avion properties with the same NULL-to-False
        ' rule.
        If Not _dr.Item("VOL_ATPL") Is System.DBNull.Value Then i.Permis_Avion_ATPL_OK = _dr.GetBoolean("VOL_ATPL") Else i.Permis_Avion_ATPL_OK = False
        If Not _dr.Item("VOL_PPL") Is System.DBNull.Value Then i.Permis_Avion_PPL_OK = _dr.GetBoolean("VOL_PPL") Else i.Permis_Avion_PPL_OK = False
        If Not _dr.Item("VOL_CPL") Is System.DBNull.Value Then i.Permis_Avion_CPL_OK = _dr.GetBoolean("VOL_CPL") Else i.Permis_Avion_CPL_OK = False
        If Not _dr.Item("BAFA") Is System.DBNull.Value Then i.BAFA_OK = _dr.GetBoolean("BAFA") Else i.BAFA_OK = False
        If Not _dr.Item("BAFD") Is System.DBNull.Value Then i.BAFD_OK = _dr.GetBoolean("BAFD") Else i.BAFD_OK = False
        ' Ten NIV columns follow, from NIV_COLLEGE to NIV_BAC8, the last after NIV_BAC5.
        If Not _dr.Item("NIV_COLLEGE") Is System.DBNull.Value Then i.NivCollege_OK = _dr.GetBoolean("NIV_COLLEGE") Else i.NivCollege_OK = False
        If Not _dr.Item("NIV_CAP") Is System.DBNull.Value Then i.NivCAP_OK = _dr.GetBoolean("NIV_CAP") Else i.NivCAP_OK = False
        If Not _dr.Item("NIV_BEP") Is System.DBNull.Value Then i.NivBEP_OK = _dr.GetBoolean("NIV_BEP") Else i.NivBEP_OK = False
        If Not _dr.Item("NIV_BACPRO") Is System.DBNull.Value Then i.NivBACPRO_OK = _dr.GetBoolean("NIV_BACPRO") Else i.NivBACPRO_OK = False
        If Not _dr.Item("NIV_BAC") Is System.DBNull.Value Then i.NivBAC_OK = _dr.GetBoolean("NIV_BAC") Else i.NivBAC_OK = False
        If Not _dr.Item("NIV_BAC2") Is System.DBNull.Value Then i.NivBAC2_OK = _dr.GetBoolean("NIV_BAC2") Else i.NivBAC2_OK = False
        If Not _dr.Item("NIV_BAC3") Is System.DBNull.Value Then i.NivBAC3_OK = _dr.GetBoolean("NIV_BAC3") Else i.NivBAC3_OK = False
        If Not _dr.Item("NIV_BAC4") Is System.DBNull.Value Then i.NivBAC4_OK = _dr.GetBoolean("NIV_BAC4") Else i.NivBAC4_OK = False
        If Not _dr.Item("NIV_BAC5") Is System.DBNull.Value Then i.NivBAC5_OK = _dr.GetBoolean("NIV_BAC5") Else i.NivBAC5_OK = False
        ' InsertDetail binds these same columns in the same order, so a new personne column read
        ' here is written only once a matching placeholder and parameter exist there.
        If Not _dr.Item("NIV_BAC8") Is System.DBNull.Value Then i.NivBAC8_OK = _dr.GetBoolean("NIV_BAC8") Else i.NivBAC8_OK = False
    End Sub

    ''' <summary>
    ''' Maps the rows of a reader onto one Personne. Each row overwrites the same object, so
    ''' with several rows the last one wins. With no rows, the result is a Personne holding only
    ''' its constructor defaults. Passes on the error when any read fails.
    ''' </summary>
    Private Shared Function CreateSingleObjPersonne(_dr As MySqlDataReader) As CoreStd.Personne
        ' The Try only rethrows, with the same effect as in CreateListObjPersonne.
        Try
            ' The single object lives outside the loop, so each row overwrites it; a column that
            ' is NULL in a later row replaces the value an earlier row set.
            Dim i As New Personne
            If Not _dr Is Nothing Then
                While _dr.Read()
                    ' Field by field this mirrors CreateListObjPersonne, so changing a column
                    ' mapping in one mapper needs the same change in the other to keep the list
                    ' and single getters consistent.
                    i.IdItem = _dr.GetInt32("ID_ITEM")
                    If Not _dr.Item("LIBELLE") Is System.DBNull.Value Then i.Libelle = _dr.GetString("LIBELLE") Else i.Libelle = Nothing
                    If Not _dr.Item("REFERENCE") Is System.DBNull.Value Then i.Reference = _dr.GetString("REFERENCE") Else i.Reference = Nothing
                    If Not _dr.Item("IMMATRICULATION") Is System.DBNull.Value Then i.Immatriculation = _dr.GetString("IMMATRICULATION") Else i.Immatriculation = Nothing
                    ' Same pair rule as the list mapper: both ids must be positive or both become
                    ' 0.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        i.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        i.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        i.IdActiviteType = 0
                        i.IdItemGroup = 0
                    End If
                    If Not _dr.Item("ETAT_LOC") Is System.DBNull.Value Then i.EtatLocation = _dr.GetBoolean("ETAT_LOC") Else i.EtatLocation = False
                    i.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If Not _dr.Item("PATH_IMG") Is System.DBNull.Value Then i.PathImageItem = _dr.GetString("PATH_IMG") Else i.PathImageItem = String.Empty
                    If Not _dr.Item("DESCRIPTION_COURTE") Is System.DBNull.Value Then i.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE") Else i.DescriptionCourte = String.Empty
                    If Not _dr.Item("DESCRIPTION_LONGUE") Is System.DBNull.Value Then i.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE") Else i.DescriptionLongue = String.Empty
                    If Not _dr.Item("STOCK_QTY") Is System.DBNull.Value Then i.StockQty = _dr.GetDecimal("STOCK_QTY") Else i.StockQty = 0
                    i.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")
                    i.idKey = _dr.GetInt32("ID_KEY")
                    i.IdTypePersonne = _dr.GetInt16("TYPE_PERSONNE")
                    i.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' As in the list mapper, this ID_ADRESSE_BIEN value is replaced by ID_ADRESSE
                    ' a few lines below.
                    i.AdressePersonne.IdAdresse = _dr.GetInt32("ID_ADRESSE_BIEN")

                    If Not _dr.Item("REMARQUE") Is System.DBNull.Value Then i.Remarque = _dr.GetString("REMARQUE") Else i.Remarque = Nothing
                    ' The photo path replaces PATH_IMG and the image is loaded from it; with
                    ' several rows, each one loads its own image into ImageItem, replacing the
                    ' reference to the previous one.
                    If Not _dr.Item("CHEMIN_PHOTO") Is System.DBNull.Value Then i.PathImageItem = _dr.GetString("CHEMIN_PHOTO") Else i.PathImageItem = ""
                    If System.IO.File.Exists(i.PathImageItem) Then i.ImageItem = Image.FromFile(i.PathImageItem) Else i.ImageItem = Nothing
                    ' The person's columns come from the current row, so with several rows they
                    ' end up holding the last row's values.
                    LitColonnesPersonne(_dr, i)

                    i.AdressePersonne.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    i.AdressePersonne.IdItem = _dr.GetInt32("ID_ITEM")
                    i.AdressePersonne.IdClient = _dr.GetInt32("ID_CLIENT")
                    i.AdressePersonne.IdEvt = _dr.GetInt32("ID_EVT")
                    i.AdressePersonne.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    i.AdressePersonne.IdAgence = _dr.GetInt32("ID_AGENCE")
                    ' The mix of _dr and dr works here for the same reason as in the list mapper:
                    ' GetPersonneByIdItem passes dr itself as _dr.
                    If Not _dr.Item("RAISON_SOCIAL") Is System.DBNull.Value Then i.AdressePersonne.RaisonSocial = dr.GetString("RAISON_SOCIAL") Else i.AdressePersonne.RaisonSocial = Nothing
                    i.AdressePersonne.Civilite = _dr.GetInt16("CIVILITE")
                    If Not _dr.Item("NOM") Is System.DBNull.Value Then i.AdressePersonne.Nom = _dr.GetString("NOM") Else i.AdressePersonne.Nom = Nothing
                    If Not _dr.Item("PRENOM") Is System.DBNull.Value Then i.AdressePersonne.Prenom = _dr.GetString("PRENOM") Else i.AdressePersonne.Prenom = Nothing
                    If Not _dr.Item("ADRESSE1") Is System.DBNull.Value Then i.AdressePersonne.AdresseLigne1 = _dr.GetString("ADRESSE1") Else i.AdressePersonne.AdresseLigne1 = Nothing
                    If Not _dr.Item("ADRESSE2") Is System.DBNull.Value Then i.AdressePersonne.AdresseLigne2 = _dr.GetString("ADRESSE2") Else i.AdressePersonne.AdresseLigne2 = Nothing
                    If Not _dr.Item("CP") Is System.DBNull.Value Then i.AdressePersonne.CodePostal = _dr.GetString("CP") Else i.AdressePersonne.CodePostal = Nothing
                    If Not _dr.Item("VILLE") Is System.DBNull.Value Then i.AdressePersonne.Ville = dr.GetString("VILLE") Else i.AdressePersonne.Ville = Nothing
                    If Not _dr.Item("TEL1") Is System.DBNull.Value Then i.AdressePersonne.Tel1 = _dr.GetString("TEL1") Else i.AdressePersonne.Tel1 = Nothing
                    If Not _dr.Item("TEL2") Is System.DBNull.Value Then i.AdressePersonne.Tel2 = _dr.GetString("TEL2") Else i.AdressePersonne.Tel2 = Nothing
                    If Not _dr.Item("TEL3") Is System.DBNull.Value Then i.AdressePersonne.tel3 = _dr.GetString("TEL3") Else i.AdressePersonne.tel3 = Nothing
                    If Not _dr.Item("FAX") Is System.DBNull.Value Then i.AdressePersonne.Fax = _dr.GetString("FAX") Else i.AdressePersonne.Fax = Nothing
                    If Not _dr.Item("MAIL1") Is System.DBNull.Value Then i.AdressePersonne.Email1 = _dr.GetString("MAIL1") Else i.AdressePersonne.Email1 = Nothing
                    If Not _dr.Item("MAIL2") Is System.DBNull.Value Then i.AdressePersonne.Email2 = _dr.GetString("MAIL2") Else i.AdressePersonne.Email2 = Nothing
                    i.AdressePersonne.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    i.AdressePersonne.IdRegion = _dr.GetInt16("ID_REGION")
                    i.AdressePersonne.IdPays = _dr.GetInt16("ID_PAYS")
                    If Not _dr.Item("GPS_LATITUDE") Is System.DBNull.Value Then i.AdressePersonne.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE") Else i.AdressePersonne.GPS_Coordonnees.Latitude = Nothing
                    If Not _dr.Item("GPS_LONGITUDE") Is System.DBNull.Value Then i.AdressePersonne.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE") Else i.AdressePersonne.GPS_Coordonnees.Longitude = Nothing
                    If Not _dr.Item("PORTE") Is System.DBNull.Value Then i.AdressePersonne.Porte = dr.GetString("PORTE") Else i.AdressePersonne.Porte = Nothing
                    If Not _dr.Item("ETAGE") Is System.DBNull.Value Then i.AdressePersonne.Etage = dr.GetString("ETAGE") Else i.AdressePersonne.Etage = Nothing
                    If Not _dr.Item("BATIMENT") Is System.DBNull.Value Then i.AdressePersonne.Batiment = dr.GetString("BATIMENT") Else i.AdressePersonne.Batiment = Nothing
                    If Not _dr.Item("ESCALIER") Is System.DBNull.Value Then i.AdressePersonne.Escalier = dr.GetString("ESCALIER") Else i.AdressePersonne.Escalier = Nothing
                    If Not _dr.Item("NOM_LIEU") Is System.DBNull.Value Then i.AdressePersonne.NomLieu = dr.GetString("NOM_LIEU") Else i.AdressePersonne.NomLieu = Nothing
                    ' The address remark is found by ordinal through GetLastOrdinal, just as in
                    ' the list mapper.
                    Dim idxRemarqueAdresse As Integer = GetLastOrdinal(_dr, "REMARQUE")
                    If Not _dr.IsDBNull(idxRemarqueAdresse) Then i.AdressePersonne.Remarque = _dr.GetString(idxRemarqueAdresse) Else i.AdressePersonne.Remarque = Nothing

                    i.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    i.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")
                    If Not _dr.Item("TARIF_DEMI_H_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A") Else i.TarifBaseItem.Tarif_DemiH_A = 0
                    If Not _dr.Item("TARIF_1H_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A") Else i.TarifBaseItem.Tarif_1H_A = 0
                    If Not _dr.Item("TARIF_DEMI_J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A") Else i.TarifBaseItem.Tarif_DemiJ_A = 0
                    If Not _dr.Item("TARIF_1J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A") Else i.TarifBaseItem.Tarif_1J_A = 0
                    If Not _dr.Item("TARIF_2J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A") Else i.TarifBaseItem.Tarif_2J_A = 0
                    If Not _dr.Item("TARIF_3J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A") Else i.TarifBaseItem.Tarif_3J_A = 0
                    If Not _dr.Item("TARIF_4J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A") Else i.TarifBaseItem.Tarif_4J_A = 0
                    If Not _dr.Item("TARIF_5J_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A") Else i.TarifBaseItem.Tarif_5J_A = 0
                    If Not _dr.Item("TARIF_WE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A") Else i.TarifBaseItem.Tarif_Weekend_A = 0
                    If Not _dr.Item("TARIF_SEMAINE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A") Else i.TarifBaseItem.Tarif_Semaine_A = 0
                    If Not _dr.Item("TARIF_MOIS_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A") Else i.TarifBaseItem.Tarif_Mois_A = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A") Else i.TarifBaseItem.Tarif_Trimestre_A = 0
                    If Not _dr.Item("TARIF_ANNEE_A") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A") Else i.TarifBaseItem.Tarif_Annee_A = 0
                    If Not _dr.Item("TARIF_DEMI_H_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B") Else i.TarifBaseItem.Tarif_DemiH_B = 0
                    If Not _dr.Item("TARIF_1H_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B") Else i.TarifBaseItem.Tarif_1H_B = 0
                    If Not _dr.Item("TARIF_DEMI_J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B") Else i.TarifBaseItem.Tarif_DemiJ_B = 0
                    If Not _dr.Item("TARIF_1J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B") Else i.TarifBaseItem.Tarif_1J_B = 0
                    If Not _dr.Item("TARIF_2J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B") Else i.TarifBaseItem.Tarif_2J_B = 0
                    If Not _dr.Item("TARIF_3J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B") Else i.TarifBaseItem.Tarif_3J_B = 0
                    If Not _dr.Item("TARIF_4J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B") Else i.TarifBaseItem.Tarif_4J_B = 0
                    If Not _dr.Item("TARIF_5J_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B") Else i.TarifBaseItem.Tarif_5J_B = 0
                    If Not _dr.Item("TARIF_WE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B") Else i.TarifBaseItem.Tarif_Weekend_B = 0
                    If Not _dr.Item("TARIF_SEMAINE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B") Else i.TarifBaseItem.Tarif_Semaine_B = 0
                    If Not _dr.Item("TARIF_MOIS_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B") Else i.TarifBaseItem.Tarif_Mois_B = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B") Else i.TarifBaseItem.Tarif_Trimestre_B = 0
                    If Not _dr.Item("TARIF_ANNEE_B") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B") Else i.TarifBaseItem.Tarif_Annee_B = 0
                    If Not _dr.Item("TARIF_DEMI_H_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C") Else i.TarifBaseItem.Tarif_DemiH_C = 0
                    If Not _dr.Item("TARIF_1H_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C") Else i.TarifBaseItem.Tarif_1H_C = 0
                    If Not _dr.Item("TARIF_DEMI_J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C") Else i.TarifBaseItem.Tarif_DemiJ_C = 0
                    If Not _dr.Item("TARIF_1J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C") Else i.TarifBaseItem.Tarif_1J_C = 0
                    If Not _dr.Item("TARIF_2J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C") Else i.TarifBaseItem.Tarif_2J_C = 0
                    If Not _dr.Item("TARIF_3J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C") Else i.TarifBaseItem.Tarif_3J_C = 0
                    If Not _dr.Item("TARIF_4J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C") Else i.TarifBaseItem.Tarif_4J_C = 0
                    If Not _dr.Item("TARIF_5J_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C") Else i.TarifBaseItem.Tarif_5J_C = 0
                    If Not _dr.Item("TARIF_WE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C") Else i.TarifBaseItem.Tarif_Weekend_C = 0
                    If Not _dr.Item("TARIF_SEMAINE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C") Else i.TarifBaseItem.Tarif_Semaine_C = 0
                    If Not _dr.Item("TARIF_MOIS_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C") Else i.TarifBaseItem.Tarif_Mois_C = 0
                    If Not _dr.Item("TARIF_TRIMESTRE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C") Else i.TarifBaseItem.Tarif_Trimestre_C = 0
                    If Not _dr.Item("TARIF_ANNEE_C") Is System.DBNull.Value Then i.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C") Else i.TarifBaseItem.Tarif_Annee_C = 0
                    If Not _dr.Item("LLD_LOYER_1") Is System.DBNull.Value Then i.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1") Else i.TarifBaseItem.LLD_1erLoyer = 0
                    If Not _dr.Item("LLD_LOYER_SUIVANT") Is System.DBNull.Value Then i.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT") Else i.TarifBaseItem.LLD_LoyerSuivant = 0
                    ' Same Convert.ToInt16 narrowing as the list mapper, so a stored 12.5 becomes
                    ' 12.
                    If Not _dr.Item("LLD_NB_LOYER") Is System.DBNull.Value Then i.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER")) Else i.TarifBaseItem.LLD_NbLoyer = 0
                    If Not _dr.Item("LLD_OPTION_ACHAT") Is System.DBNull.Value Then i.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT") Else i.TarifBaseItem.LLD_OptionAchat = 0
                    If Not _dr.Item("REMARQUE") Is System.DBNull.Value Then i.Remarque = _dr.GetString("REMARQUE") Else i.Remarque = Nothing

                End While
            End If
            ' With no rows this is the freshly constructed Personne; with rows, it holds the
            ' values of the last row read.
            Return i
        Catch ex As Exception
            ' A Throw with no operand rethrows the caught exception itself, keeping its original
            ' type and stack trace.
            Throw
        End Try

    End Function

    '--------------------------- SETTERs ---------------------------------------------------------

    Public Shared Function Insert(value As CoreStd.Personne) As Integer
        ' Writes a new person as four rows, in this order: item, base rates, address, then the
        ' `personne` row. Returns the new IdItem, or 0 when value is Nothing or is not a
        ' CoreStd.Item. The steps share no transaction, so if one throws, the rows already
        ' written stay in the database.
        Try
            ' Stays 0 unless value is a Personne that is also a CoreStd.Item and reaches the end
            ' of that block.
            Dim lastIdInserted As Integer = 0
            If Not value Is Nothing Then
                If TypeOf value Is CoreStd.Item Then
                    ' item refers to the same object as value, so ItemData.Insert sees every
                    ' property already set on the person.
                    Dim item As CoreStd.Item = value
                    ' The item row goes first because its new IdItem is the key every other
                    ' row of the person points to.
                    value.IdItem = ItemData.Insert(item)
                    ' When the item insert yields no positive id, nothing else is written and
                    ' that id (0 or less) is returned as it is.
                    If value.IdItem > 0 Then
                        ' The rate row and the address row are inserted before the person row,
                        ' since InsertDetail stores their ids in ID_TARIF_BASE and
                        ' ID_ADRESSE_BIEN.
                        ' The insert writes the new rate id into TarifBaseItem.
                        InsertTarifBase(value)
                        ' InsertAdresse leaves the new address id on AdressePersonne, and
                        ' InsertDetail stores it in ID_ADRESSE_BIEN.
                        InsertAdresse(value)
                        ' Its result, the count of rows written, is discarded; Insert reports the
                        ' new item id, not this count.
                        InsertDetail(value)
                    End If
                    ' value.IdItem is whatever ItemData.Insert returned, since none of the three
                    ' calls inside the If changes IdItem.
                    lastIdInserted = value.IdItem
                End If

            End If
            Return lastIdInserted
        Catch ex As MySqlException
            ' InsertAdresse and InsertDetail already turn their own MySqlExceptions into plain
            ' Exceptions, which this Catch does not match, so those reach the caller with their
            ' own message.
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            ' By now conn usually holds the connection InsertDetail opened and has already closed;
            ' if InsertDetail never ran, it is whatever an earlier call on this thread left there.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Copies the person's IdItem onto the rate row before writing it, so the rate row points
    ''' at the new item. Returns what TarifBaseItemData.InsertTarifBase returns, or 0 when there
    ''' is no rate object or no positive IdItem.
    ''' </summary>
    Private Shared Function InsertTarifBase(value As CoreStd.Personne) As Integer
        ' Both guards must pass for a rate row to be written; if either fails, 0 is returned and
        ' TarifBaseItemData is not called.
        If Not value.TarifBaseItem Is Nothing Then
            If value.IdItem > 0 Then
                ' Any IdItem already on the rate object is overwritten, so a rate object carried
                ' over from another person becomes attached to this one.
                value.TarifBaseItem.IdItem = value.IdItem
                Return TarifBaseItemData.InsertTarifBase(value.TarifBaseItem)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Inserts the person's address as a brand-new row tied to the new item; AdressePersonne is
    ''' read without a Nothing test, so it must be set before Insert runs.
    ''' </summary>
    Private Shared Function InsertAdresse(value As CoreStd.Personne) As Integer
        Try
            ' Without a positive IdItem nothing is written, and the address's current id is
            ' returned.
            If value.IdItem > 0 Then
                ' Any id already on the address is cleared before it is inserted as a new row.
                value.AdressePersonne.IdAdresse = 0
                ' Links the address row to the new item, which is the key the select joins use.
                value.AdressePersonne.IdItem = value.IdItem
                ' AdresseData.Insert returns the id the database assigned to its insert.
                value.AdressePersonne.IdAdresse = AdresseData.Insert(value.AdressePersonne)
            End If

            ' The returned id is also left on value.AdressePersonne, which is where InsertDetail
            ' picks it up.
            Return value.AdressePersonne.IdAdresse
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " & ex.Message)
        Finally
            ' conn is not opened by this method; the Finally passes on whatever the last
            ' statement-running call on this thread left in the field.
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Writes the `personne` row that ties IdItem to the rate row and the address row. It must
    ''' run after both have their ids.
    ''' </summary>
    Private Shared Function InsertDetail(value As CoreStd.Personne) As Integer
        ' The INSERT names no columns, so values bind by position. This list must keep the
        ' same count and order as the columns of `personne`; adding, removing or reordering a
        ' table column breaks this statement.
        Sql = "INSERT INTO `personne` VALUES " & _
        "(@ID_KEY,@ID_ITEM,@TYPE_PERSONNE,@ID_TARIF_BASE,@ID_ADRESSE_BIEN, @REMARQUE,@CHEMIN_PHOTO, " & _
        "@NOM,@PRENOM,@ID_FONCTION,@DATE_NAISSANCE, " & _
        "@FR_LU,@FR_ECRIT,@FR_PARLER,@EN_LU,@EN_ECRIT,@EN_PARLER,@ES_LU,@ES_ECRIT,@ES_PARLER,@DE_LU,@DE_ECRIT,@DE_PARLER, " & _
        "@PERMIS_A,@PERMIS_B,@PERMIS_C,@PERMIS_D, " & _
        "@CACES_1,@CACES_2,@CACES_3,@CACES_4,@CACES_5,@CACES_6, " & _
        "@VOL_ATPL,@VOL_PPL,@VOL_CPL, " & _
        "@BAFA,@BAFD, " & _
        " @NIV_COLLEGE,@NIV_CAP,@NIV_BEP,@NIV_BACPRO,@NIV_BAC,@NIV_BAC2,@NIV_BAC3,@NIV_BAC4,@NIV_BAC5,@NIV_BAC8 )"

        ' The VALUES list has 48 placeholders: 7 ids and references, 4 identity fields, 12
        ' language flags, 4 permits, 6 CACES, 3 VOL, 2 BAFA/BAFD and 10 NIV, so the personne table
        ' must have exactly 48 columns in that order.
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            ' ID_KEY is bound to Nothing rather than to value.idKey, so the idKey carried on the
            ' object is never what this insert writes.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            ' Input is already the default direction of an ADO.NET parameter; each of these lines
            ' restates it and changes nothing in how the value is sent.
            cmd.Parameters.Item("@ID_KEY").Direction = ParameterDirection.Input

            ' IdItem is the id ItemData.Insert just returned, which links this row to the new item
            ' row.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters.Item("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_PERSONNE", value.IdTypePersonne)
            cmd.Parameters.Item("@TYPE_PERSONNE").Direction = ParameterDirection.Input

            ' The rate id stored on the person row; Insert calls InsertTarifBase before this
            ' method, so the id is in place by the time it is read here.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.TarifBaseItem.IdTarifsBaseItem)
            cmd.Parameters.Item("@ID_TARIF_BASE").Direction = ParameterDirection.Input

            ' Stored in ID_ADRESSE_BIEN; after InsertAdresse this is the new address row's id.
            cmd.Parameters.AddWithValue("@ID_ADRESSE_BIEN", value.AdressePersonne.IdAdresse)
            cmd.Parameters.Item("@ID_ADRESSE_BIEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters.Item("@REMARQUE").Direction = ParameterDirection.Input

            ' After a read, PathImageItem holds CHEMIN_PHOTO rather than PATH_IMG, so writing it
            ' here sends the photo path back to the column it came from.
            cmd.Parameters.AddWithValue("@CHEMIN_PHOTO", value.PathImageItem)
            cmd.Parameters.Item("@CHEMIN_PHOTO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters.Item("@NOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters.Item("@PRENOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FONCTION", value.IdFonctionPersonne)
            cmd.Parameters.Item("@ID_FONCTION").Direction = ParameterDirection.Input

            ' DateNaissance is sent as it is; a value read from a NULL column arrives here as
            ' Date.MinValue and is written as that date.
            cmd.Parameters.AddWithValue("@DATE_NAISSANCE", value.DateNaissance)
            cmd.Parameters.Item("@DATE_NAISSANCE").Direction = ParameterDirection.Input

            ' Each Boolean flag is bound straight from its property, in the same order
            ' LitColonnesPersonne reads it and the VALUES list names it.
            cmd.Parameters.AddWithValue("@FR_LU", value.FR_Lecture_OK)
            cmd.Parameters.Item("@FR_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FR_ECRIT", value.FR_Ecriture_OK)
            cmd.Parameters.Item("@FR_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FR_PARLER", value.FR_Parler_OK)
            cmd.Parameters.Item("@FR_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_LU", value.EN_Lecture_OK)
            cmd.Parameters.Item("@EN_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_ECRIT", value.EN_Ecriture_OK)
            cmd.Parameters.Item("@EN_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_PARLER", value.EN_Parler_OK)
            cmd.Parameters.Item("@EN_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_LU", value.ES_Lecture_OK)
            cmd.Parameters.Item("@ES_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_ECRIT", value.ES_Ecriture_OK)
            cmd.Parameters.Item("@ES_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_PARLER", value.ES_Parler_OK)
            cmd.Parameters.Item("@ES_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_LU", value.DE_Lecture_OK)
            cmd.Parameters.Item("@DE_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_ECRIT", value.DE_Ecriture_OK)
            cmd.Parameters.Item("@DE_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_PARLER", value.DE_Parler_OK)
            cmd.Parameters.Item("@DE_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_A", value.Permis_A_OK)
            cmd.Parameters.Item("@PERMIS_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_B", value.Permis_B_OK)
            cmd.Parameters.Item("@PERMIS_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_C", value.Permis_C_OK)
            cmd.Parameters.Item("@PERMIS_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_D", value.Permis_D_OK)
            cmd.Parameters.Item("@PERMIS_D").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_1", value.Permis_CACES1_OK)
            cmd.Parameters.Item("@CACES_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_2", value.Permis_CACES2_OK)
            cmd.Parameters.Item("@CACES_2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_3", value.Permis_CACES3_OK)
            cmd.Parameters.Item("@CACES_3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_4", value.Permis_CACES4_OK)
            cmd.Parameters.Item("@CACES_4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_5", value.Permis_CACES5_OK)
            cmd.Parameters.Item("@CACES_5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_6", value.Permis_CACES6_OK)
            cmd.Parameters.Item("@CACES_6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_ATPL", value.Permis_Avion_ATPL_OK)
            cmd.Parameters.Item("@VOL_ATPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_PPL", value.Permis_Avion_PPL_OK)
            cmd.Parameters.Item("@VOL_PPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_CPL", value.Permis_Avion_CPL_OK)
            cmd.Parameters.Item("@VOL_CPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BAFA", value.BAFA_OK)
            cmd.Parameters.Item("@BAFA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BAFD", value.BAFD_OK)
            cmd.Parameters.Item("@BAFD").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_COLLEGE", value.NivCollege_OK)
            cmd.Parameters.Item("@NIV_COLLEGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_CAP", value.NivCAP_OK)
            cmd.Parameters.Item("@NIV_CAP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BEP", value.NivBEP_OK)
            cmd.Parameters.Item("@NIV_BEP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BACPRO", value.NivBACPRO_OK)
            cmd.Parameters.Item("@NIV_BACPRO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC", value.NivBAC_OK)
            cmd.Parameters.Item("@NIV_BAC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC2", value.NivBAC2_OK)
            cmd.Parameters.Item("@NIV_BAC2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC3", value.NivBAC3_OK)
            cmd.Parameters.Item("@NIV_BAC3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC4", value.NivBAC4_OK)
            cmd.Parameters.Item("@NIV_BAC4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC5", value.NivBAC5_OK)
            cmd.Parameters.Item("@NIV_BAC5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC8", value.NivBAC8_OK)
            cmd.Parameters.Item("@NIV_BAC8").Direction = ParameterDirection.Input

            ' Returns the number of rows inserted: 1 when the row was written.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' The message adds a prefix to MySQL's own message text only, whereas UpdateDetail and
            ' the update and delete helpers use ex.ToString.
            Throw New Exception("Error request inserting Detail Item to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Updates the item, then the address, the rates and the person row, and returns the sum of
    ''' their row counts. For example, 1 + 1 + 1 + 1 = 4 when each step touched one row. Returns
    ''' 0 for Nothing, a non-Item value or an IdItem of 0 or less. Each step uses its own
    ''' connection, so a failure leaves the earlier steps written.
    ''' </summary>
    Public Shared Function Update(value As CoreStd.Personne) As Integer
        ' Every step runs only when value is a CoreStd.Item with a positive IdItem; otherwise no
        ' data method is called and 0 is returned.
        Try
            Dim nbrUpdatedAg As Integer = 0
            If Not value Is Nothing Then
                If TypeOf value Is CoreStd.Item Then
                    Dim item As CoreStd.Item = value
                    If item.IdItem > 0 Then
                        ' ItemData.Update receives the same object as value, so it sees the
                        ' person's current IdItem and item properties.
                        Dim nbrUpdatedItem As Integer = ItemData.Update(item)
                        ' The address is written only when it already carries a positive id;
                        ' Update never inserts a missing address.
                        Dim nbrUpdatedAdresse As Integer = UpdateAdresse(value)
                        Dim nbrUpdatedTarifBase As Integer = UpdateTarifBase(value)
                        ' UpdateDetail writes ID_ADRESSE_BIEN from AdressePersonne.IdAdresse,
                        ' which the getters filled from ID_ADRESSE, so after a load followed by
                        ' Update the person row holds the id of the joined address row.
                        Dim nbrUpdatedDetail As Integer = UpdateDetail(value)
                        ' The counts are simply added; a total of 3 means one of the four steps
                        ' touched no row, and the sum cannot tell which.
                        nbrUpdatedAg = nbrUpdatedItem + nbrUpdatedAdresse + nbrUpdatedTarifBase + nbrUpdatedDetail
                    End If
                End If

            End If
            Return nbrUpdatedAg
        Catch ex As MySqlException
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rates are updated only when they carry a positive IdTarifsBaseItem; otherwise nothing is
    ''' written and 0 is returned. No rate row is ever inserted here, so a person without one
    ''' still has none after Update.
    ''' </summary>
    Public Shared Function UpdateTarifBase(value As CoreStd.Personne) As Integer
        ' TarifBaseItem is tested for Nothing before its id is read, so a person with no rate
        ' object updates nothing here.
        If Not value.TarifBaseItem Is Nothing Then
            If value.TarifBaseItem.IdTarifsBaseItem > 0 Then
                Return TarifBaseItemData.UpdateTarifBase(value.TarifBaseItem)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The address follows the same rule: an IdAdresse of 0 or less writes nothing and returns
    ''' 0.
    ''' </summary>
    Public Shared Function UpdateAdresse(value As CoreStd.Personne) As Integer
        Try
            'Mettre à jours de l'adresse.
            Dim nbrUpdated As Integer = 0
            ' An address loaded with IdAdresse 7 is passed to AdresseData.Update; one whose
            ' IdAdresse is 0 returns 0 without calling AdresseData.
            If value.AdressePersonne.IdAdresse > 0 Then nbrUpdated = AdresseData.Update(value.AdressePersonne)
            Return nbrUpdated
        Catch ex As MySqlException
            ' ex.ToString carries the exception type and stack trace as well as the message, so
            ' this text is longer than the Message-only errors raised by the getters.
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the columns of the person row found by ID_ITEM; ID_KEY and ID_ITEM themselves
    ''' are not changed.
    ''' </summary>
    Public Shared Function UpdateDetail(value As CoreStd.Personne) As Integer
        ' The WHERE tests ID_ITEM alone, so every personne row with that item id receives the same
        ' new values and the count can exceed 1.
        Sql = "UPDATE `personne` SET " & _
        "`TYPE_PERSONNE` = @TYPE_PERSONNE,`ID_TARIF_BASE` = @ID_TARIF_BASE,`ID_ADRESSE_BIEN` = @ID_ADRESSE_BIEN,`REMARQUE` = @REMARQUE,`CHEMIN_PHOTO` = @CHEMIN_PHOTO, " & _
        "`NOM` = @NOM,`PRENOM` = @PRENOM,`ID_FONCTION` = @ID_FONCTION,`DATE_NAISSANCE` = @DATE_NAISSANCE," & _
        "`FR_LU` = @FR_LU,`FR_ECRIT` = @FR_ECRIT,`FR_PARLER` = @FR_PARLER,`EN_LU` = @EN_LU,`EN_ECRIT` = @EN_ECRIT,`EN_PARLER` = @EN_PARLER,`ES_LU` = @ES_LU,`ES_ECRIT` = @ES_ECRIT,`ES_PARLER` = @ES_PARLER,`DE_LU` = @DE_LU,`DE_ECRIT` = @DE_ECRIT,`DE_PARLER` = @DE_PARLER," & _
        "`PERMIS_A` = @PERMIS_A,`PERMIS_A` = @PERMIS_A,`PERMIS_B` = @PERMIS_B,`PERMIS_C` = @PERMIS_C,`PERMIS_D` = @PERMIS_D,`CACES_1` = @CACES_1,`CACES_2` = @CACES_2,`CACES_3` = @CACES_3,`CACES_4` = @CACES_4,`CACES_5` = @CACES_5,`CACES_6` = @CACES_6,`VOL_ATPL` = @VOL_ATPL,`VOL_PPL` = @VOL_PPL,`VOL_CPL` = @VOL_CPL,`BAFA` = @BAFA,`BAFD` = @BAFD," & _
        "`NIV_COLLEGE` = @NIV_COLLEGE,`NIV_CAP` = @NIV_CAP,`NIV_BEP` = @NIV_BEP,`NIV_BACPRO` = @NIV_BACPRO,`NIV_BAC` = @NIV_BAC,`NIV_BAC2` = @NIV_BAC2,`NIV_BAC3` = @NIV_BAC3,`NIV_BAC4` = @NIV_BAC4,`NIV_BAC5` = @NIV_BAC5,`NIV_BAC8` = @NIV_BAC8 " & _
        " WHERE `ID_ITEM` = @ID_ITEM"

        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters.Item("@ID_KEY").Direction = ParameterDirection.Input

            ' Bound for the WHERE clause, which picks the rows to rewrite.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters.Item("@ID_ITEM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_PERSONNE", value.IdTypePersonne)
            cmd.Parameters.Item("@TYPE_PERSONNE").Direction = ParameterDirection.Input

            ' Copies the rate id held on the object, so after the update the row's ID_TARIF_BASE
            ' equals TarifBaseItem.IdTarifsBaseItem even if the two differed before.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.TarifBaseItem.IdTarifsBaseItem)
            cmd.Parameters.Item("@ID_TARIF_BASE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ADRESSE_BIEN", value.AdressePersonne.IdAdresse)
            cmd.Parameters.Item("@ID_ADRESSE_BIEN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters.Item("@REMARQUE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CHEMIN_PHOTO", value.PathImageItem)
            cmd.Parameters.Item("@CHEMIN_PHOTO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters.Item("@NOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters.Item("@PRENOM").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_FONCTION", value.IdFonctionPersonne)
            cmd.Parameters.Item("@ID_FONCTION").Direction = ParameterDirection.Input

            ' A Date.MinValue that came from a NULL read is written here as that date, the same as
            ' in InsertDetail.
            cmd.Parameters.AddWithValue("@DATE_NAISSANCE", value.DateNaissance)
            cmd.Parameters.Item("@DATE_NAISSANCE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FR_LU", value.FR_Lecture_OK)
            cmd.Parameters.Item("@FR_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FR_ECRIT", value.FR_Ecriture_OK)
            cmd.Parameters.Item("@FR_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@FR_PARLER", value.FR_Parler_OK)
            cmd.Parameters.Item("@FR_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_LU", value.EN_Lecture_OK)
            cmd.Parameters.Item("@EN_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_ECRIT", value.EN_Ecriture_OK)
            cmd.Parameters.Item("@EN_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EN_PARLER", value.EN_Parler_OK)
            cmd.Parameters.Item("@EN_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_LU", value.ES_Lecture_OK)
            cmd.Parameters.Item("@ES_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_ECRIT", value.ES_Ecriture_OK)
            cmd.Parameters.Item("@ES_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ES_PARLER", value.ES_Parler_OK)
            cmd.Parameters.Item("@ES_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_LU", value.DE_Lecture_OK)
            cmd.Parameters.Item("@DE_LU").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_ECRIT", value.DE_Ecriture_OK)
            cmd.Parameters.Item("@DE_ECRIT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@DE_PARLER", value.DE_Parler_OK)
            cmd.Parameters.Item("@DE_PARLER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_A", value.Permis_A_OK)
            cmd.Parameters.Item("@PERMIS_A").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_B", value.Permis_B_OK)
            cmd.Parameters.Item("@PERMIS_B").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_C", value.Permis_C_OK)
            cmd.Parameters.Item("@PERMIS_C").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@PERMIS_D", value.Permis_D_OK)
            cmd.Parameters.Item("@PERMIS_D").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_1", value.Permis_CACES1_OK)
            cmd.Parameters.Item("@CACES_1").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_2", value.Permis_CACES2_OK)
            cmd.Parameters.Item("@CACES_2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_3", value.Permis_CACES3_OK)
            cmd.Parameters.Item("@CACES_3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_4", value.Permis_CACES4_OK)
            cmd.Parameters.Item("@CACES_4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_5", value.Permis_CACES5_OK)
            cmd.Parameters.Item("@CACES_5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@CACES_6", value.Permis_CACES6_OK)
            cmd.Parameters.Item("@CACES_6").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_ATPL", value.Permis_Avion_ATPL_OK)
            cmd.Parameters.Item("@VOL_ATPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_PPL", value.Permis_Avion_PPL_OK)
            cmd.Parameters.Item("@VOL_PPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@VOL_CPL", value.Permis_Avion_CPL_OK)
            cmd.Parameters.Item("@VOL_CPL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BATEAU_COTIER", value.PermisBateau_Cotier_OK)
            cmd.Parameters.Item("@BATEAU_COTIER").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BATEAU_FLUVIAL", value.PermisBateau_Fluvial_OK)
            cmd.Parameters.Item("@BATEAU_FLUVIAL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BAFA", value.BAFA_OK)
            cmd.Parameters.Item("@BAFA").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@BAFD", value.BAFD_OK)
            cmd.Parameters.Item("@BAFD").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_COLLEGE", value.NivCollege_OK)
            cmd.Parameters.Item("@NIV_COLLEGE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_CAP", value.NivCAP_OK)
            cmd.Parameters.Item("@NIV_CAP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BEP", value.NivBEP_OK)
            cmd.Parameters.Item("@NIV_BEP").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BACPRO", value.NivBACPRO_OK)
            cmd.Parameters.Item("@NIV_BACPRO").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC", value.NivBAC_OK)
            cmd.Parameters.Item("@NIV_BAC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC2", value.NivBAC2_OK)
            cmd.Parameters.Item("@NIV_BAC2").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC3", value.NivBAC3_OK)
            cmd.Parameters.Item("@NIV_BAC3").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC4", value.NivBAC4_OK)
            cmd.Parameters.Item("@NIV_BAC4").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC5", value.NivBAC5_OK)
            cmd.Parameters.Item("@NIV_BAC5").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@NIV_BAC8", value.NivBAC8_OK)
            cmd.Parameters.Item("@NIV_BAC8").Direction = ParameterDirection.Input

            ' Returns the count MySQL reports for the UPDATE, which is 0 when no row has this
            ' ID_ITEM.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the item first, then the address, the rates and finally the person row, and sums
    ''' the row counts as Update does. Each step runs on its own connection, so if one throws,
    ''' the rows deleted before it stay deleted.
    ''' </summary>
    Public Shared Function Delete(value As CoreStd.Personne) As Integer
        Try
            Dim nbrUpdatedAg As Integer = 0
            If Not value Is Nothing Then
                If TypeOf value Is CoreStd.Item Then
                    Dim item As CoreStd.Item = value
                    ' As in Update, the four steps run only for a CoreStd.Item with a positive
                    ' IdItem.
                    If item.IdItem > 0 Then
                        ' The item row goes first; the ids the following steps use are taken from
                        ' the object in memory, not read from the database, so they are still
                        ' available after the item row is gone.
                        Dim nbrUpdatedItem As Integer = ItemData.Delete(item)
                        ' Uses AdressePersonne.IdAdresse, so the object must carry the address id,
                        ' as it does after being loaded through the getters.
                        Dim nbrUpdatedAdresse As Integer = DeleteAdresse(value)
                        Dim nbrUpdatedTarifBase As Integer = DeleteTarifBase(value)
                        ' DeleteDetail matches by IdItem, which the earlier deletes leave
                        ' unchanged on the object.
                        Dim nbrUpdatedDetail As Integer = DeleteDetail(value)
                        ' A person whose rate id is 0 contributes 0 for rates, so deleting one row
                        ' in each of the other three steps sums to 3.
                        nbrUpdatedAg = nbrUpdatedItem + nbrUpdatedAdresse + nbrUpdatedTarifBase + nbrUpdatedDetail
                    End If
                End If

            End If
            Return nbrUpdatedAg
        Catch ex As MySqlException
            Throw New Exception("Error request inserting it to Database: " & ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only a positive IdAdresse is deleted; otherwise 0 is returned.
    ''' </summary>
    Public Shared Function DeleteAdresse(value As CoreStd.Personne) As Integer
        Try
            Dim nbrUpdated As Integer = 0
            If value.AdressePersonne.IdAdresse > 0 Then nbrUpdated = AdresseData.Delete(value.AdressePersonne)
            Return nbrUpdated
        Catch ex As MySqlException
            Throw New Exception("Error request delete adresse bien immo to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Only rates with a positive IdTarifsBaseItem are deleted; a missing rate object or a 0 id
    ''' returns 0.
    ''' </summary>
    Public Shared Function DeleteTarifBase(value As CoreStd.Personne) As Integer
        If Not value.TarifBaseItem Is Nothing Then
            If value.TarifBaseItem.IdTarifsBaseItem > 0 Then
                Return TarifBaseItemData.DeleteTarifBase(value.TarifBaseItem)
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Removes every `personne` row with this ID_ITEM, so the count exceeds 1 when several rows
    ''' share it.
    ''' </summary>
    Public Shared Function DeleteDetail(value As CoreStd.Personne) As Integer
        ' The statement lives in a local variable rather than the shared Sql field, so its text
        ' belongs to this call alone.
        Dim sqlDetailDelete As String = "DELETE FROM `personne` WHERE `ID_ITEM` = @ID_ITEM "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlDetailDelete)

            ' The id goes in as a parameter here, whereas the getters write their ids into the
            ' statement text.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters.Item("@ID_ITEM").Direction = ParameterDirection.Input

            ' Returns MySQL's affected-row count: 0 when no row has that ID_ITEM.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete detail to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    '-------------------------------------- AUTRES -------------------------------------------
    Public Shared Function GetMaxId() As Integer
        ' Returns the highest ID_ITEM in `item`. On an empty table MAX returns NULL and
        ' GetInt32 throws; the inner Catch swallows that and 0 is returned. The inner Catch
        ' also turns any other read failure into 0.
        Dim lastId As Integer = 0
        ' MAX scans the item table across every group, so the result can belong to an item that is
        ' not a person.
        Dim sqlMax As String = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM `item`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlMax)
            dr = ExecuteSelectRequete(cmd)
            Try
                ' An aggregate with no GROUP BY returns exactly one row, so the loop body runs
                ' once.
                While dr.Read()
                    ' With ids 3, 9 and 5 in the item table, MAX_ID is 9 and 9 is returned.
                    lastId = dr.GetInt32("MAX_ID")
                End While
            Catch ex As Exception
            End Try
            Return lastId
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the highest ORDRE_AFFICHAGE across items of every group, not only people, or 0
    ''' on an empty table.
    ''' </summary>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        Dim lastOrdreAffichage As Integer = 0
        ' Same one-row MAX pattern as GetMaxId over ORDRE_AFFICHAGE; with orders 1, 4 and 2
        ' stored, the result is 4.
        Dim sqlMax As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM `item`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, sqlMax)
            dr = ExecuteSelectRequete(cmd)
            ' The inner Catch turns the NULL from an empty table into the 0 set above; any other
            ' failure while reading MAX_ORDRE likewise yields 0 instead of an exception.
            Try
                While dr.Read()
                    lastOrdreAffichage = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception
            End Try
            Return lastOrdreAffichage
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

End Class
