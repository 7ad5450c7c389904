' Reads, creates, changes and removes property records spread over four MySQL tables: a detail row
' in `bien_immo` and its `item`, `tarif_base_item` and `adresse` rows, all linked by ID_ITEM. The
' SELECT methods join the four tables and run the query on a connection from
' InitialiseConnectionInXmlFile. They then hand the reader to one of two loaders that copy the
' columns into BienImmobilier objects. Insert, Update and Delete split one object across ItemData,
' TarifBaseItemData, AdresseData and the `bien_immo` statements here, and Insert runs its steps in
' the order the new ids require. The methods share per-thread fields for the connection, command
' and reader.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms



''' <summary>
''' Every method in the class is Shared, so callers use the class name and never create an instance.
''' The working fields are Shared too, so calls on one thread use the same conn, cmd and dr slots.
''' When one method calls another, whatever the inner call stores in conn is what the outer Finally
''' later passes to FermeConnection.
''' </summary>
Public Class BienImmobilierData
    ''' <summary>
    ''' The table names include their own backticks, so they go into the SQL text as finished
    ''' identifiers, and qualified columns such as `item`.`ID_ITEM` are built by concatenation.
    ''' InsertDetail and the two GetMax methods write `bien_immo` and `item` as literals instead of
    ''' using these constants, so renaming a table here does not reach those statements.
    ''' </summary>
    Private Const m_NomTable1 As String = "`bien_immo`"
    Private Const m_NomTable2 As String = "`item`"
    Private Const m_NomTable3 As String = "`tarif_base_item`"
    Private Const m_NomTable4 As String = "`adresse`"

    ''' <summary>
    ''' A plain Shared field, created once when the class is first used and then seen by every
    ''' thread, unlike the ThreadStatic fields that follow.
    ''' </summary>
    Private Shared InfoConn As New InfoConnection
    ''' <summary>
    ''' ThreadStatic gives each thread its own Sql, conn, cmd and dr, so calls on different threads
    ''' do not overwrite each other's statement text or connection. Within one thread each field is
    ''' still a single slot, so any nested call that assigns it replaces the caller's value. These
    ''' fields have no initializer and start as Nothing on every thread.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String
    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    ''' <summary>
    ''' The fields from here to ds, and dr2 further down, carry no ThreadStatic attribute, so each
    ''' has one copy shared by all threads at once.
    ''' </summary>
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    ''' <summary>
    ''' dr is per-thread like conn. The SELECT methods pass it to CloseDataReader only after the
    ''' loader returns normally. GetMaxId and GetMaxOrdreAffichage never call CloseDataReader on it
    ''' and end with FermeConnection alone.
    ''' </summary>
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader

#Region "METHODES SELECT *************************************************************************"

    ''' <summary>
    ''' Returns every property whose item row is in group 3, with its detail, base tariffs and
    ''' address, sorted by ORDRE_AFFICHAGE. It throws when the row loader fails on any row.
    ''' </summary>
    Public Shared Function GetBienImmobilierList() As BienImmobilierList
        ' Every join matches on ID_ITEM alone, so a property comes back once for each combination
        ' of its tariff and address rows. For example, an item with two `adresse` rows yields two
        ' result rows and becomes two list entries. Because the joins are INNER, a property that
        ' lacks its `item`, `tarif_base_item` or `adresse` row is left out of the result entirely.
        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' SELECT * returns the columns of all four tables side by side, so a name that exists in
        ' several tables, such as ID_ITEM or REMARQUE, appears more than once in each row. The
        ' join conditions force every ID_ITEM column to hold the same number, so a by-name read of
        ' ID_ITEM gets the right value whichever copy it resolves.
        Sql &= " INNER JOIN " & m_NomTable4 & " ON " & m_NomTable4 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' The enum goes into the text as its numeric value. Because the group test sits in the ON
        ' clause of an inner join, it removes rows exactly as a WHERE clause would, so only `item`
        ' rows of that group survive.
        Sql &= " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.BienImmobilier
        ' ORDRE_AFFICHAGE ascending sets the list order. Rows with equal values, including the
        ' repeated rows of one property, come back in whatever order MySQL returns them.
        Sql &= " ORDER BY " & m_NomTable2 & ".`ORDRE_AFFICHAGE` ASC "
        Try
            ' conn is the per-thread field, so this assignment replaces any connection an earlier
            ' call on the same thread left there. Opening, querying and loading all sit inside the
            ' Try, so the Finally below reaches FermeConnection on every exit path.
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The loader reads every row before the reader is closed, so the list is complete
            ' here. If the loader hits an error it throws, and the exception leaves this method.
            Dim ret As BienImmobilierList = CreateListObjBienImmobilier(dr)
            ' Reached only when the loader returns normally. If the loader throws, this line is
            ' skipped and only FermeConnection runs in the Finally block.
            CloseDataReader(dr)
            Return ret
        Catch ex As MySqlException
            ' Only a MySqlException is rewrapped, and only its Message is kept. The new Exception
            ' has no inner exception, so the MySQL error number and the original stack trace are
            ' lost. Errors of other kinds thrown while loading, such as a NULL read by a typed
            ' getter or a failed image load, leave the method unchanged.
            Throw New Exception("Error getClientList to Database: " + ex.Message)
        Finally
            ' Runs on success and on every exception, and passes the connection this method stored
            ' in conn to FermeConnection.
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Builds and runs the same joined query, uses the same loader and handles errors the same way
    ''' as GetBienImmobilierList, so it returns the same property list in the same ORDRE_AFFICHAGE
    ''' order.
    ''' </summary>
    Public Shared Function GetBienImmobilierListByFiltre(ByVal _filtre As ItemFiltre) As BienImmobilierList
        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " INNER JOIN " & m_NomTable4 & " ON " & m_NomTable4 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.BienImmobilier
        Sql &= " ORDER BY " & m_NomTable2 & ".`ORDRE_AFFICHAGE` ASC "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Dim ret As BienImmobilierList = CreateListObjBienImmobilier(dr)
            CloseDataReader(dr)
            Return ret
        Catch ex As MySqlException
            Throw New Exception("Error getClientList to Database: " + ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Looks up one property by item id through the same four-table join, with the id repeated in
    ''' the ON clause of every join. When no row matches, the loader returns a freshly constructed
    ''' BienImmobilier instead of Nothing. A missing id therefore cannot be detected by testing the
    ''' result for Nothing.
    ''' </summary>
    Public Shared Function GetBienImmobilierByIdItem(ByVal _idItem As Integer) As BienImmobilier
        Sql = "SELECT * FROM " & m_NomTable1
        Sql &= " INNER JOIN " & m_NomTable2 & " ON " & m_NomTable2 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        ' _idItem is an Integer, so the text added is digits with at most a minus sign. For
        ' _idItem = 12 this line adds AND `item`.`ID_ITEM` = 12, and the two lines below add the
        ' same test for `tarif_base_item` and `adresse`.
        Sql &= " AND " & m_NomTable2 & ".`ID_ITEM` = " & _idItem
        Sql &= " INNER JOIN " & m_NomTable3 & " ON " & m_NomTable3 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " AND " & m_NomTable3 & ".`ID_ITEM` = " & _idItem
        Sql &= " INNER JOIN " & m_NomTable4 & " ON " & m_NomTable4 & ".`ID_ITEM` = " & m_NomTable1 & ".`ID_ITEM` "
        Sql &= " AND " & m_NomTable4 & ".`ID_ITEM` = " & _idItem
        ' The group test is attached to the ON clause of the last join. Like the id tests, it
        ' filters rows because every join is INNER.
        Sql &= " AND " & m_NomTable2 & ".`ID_GROUP` = " & ItemGroupTypeEnum.BienImmobilier
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            ' The single loader loops over every returned row and assigns each field on each pass.
            ' When the join returns several rows for the id, for example two address rows, the
            ' object ends up with the values of the last row read.
            Dim ret As BienImmobilier = CreateSingleObjBienImmobilier(dr)
            CloseDataReader(dr)
            Return ret
        Catch ex As MySqlException
            ' As in the list methods, only the message of a MySqlException is kept. Loader errors
            ' of other types pass out unchanged.
            Throw New Exception("Error getClientList to Database: " + ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''******************************************************
    ''********************* CREATE OBJECT ******************
    ''******************************************************
#Region "METHODES LOADER *************************************************************************"
    ''' <summary>
    ''' Builds one BienImmobilier per joined row. Columns read without a DBNull check must be
    ''' non-null in the data. Any read that throws, whether from a NULL, a missing column or a value
    ''' that does not fit its getter, ends the whole call with that exception instead of a partial list.
    ''' </summary>
    Private Shared Function CreateListObjBienImmobilier(ByVal _dr As MySqlDataReader) As BienImmobilierList
        Try
            Dim obj As BienImmobilierList = New BienImmobilierList
            ' A Nothing reader gives an empty list, not Nothing. Callers therefore never see
            ' Nothing from this loader.
            If Not _dr Is Nothing Then
                ' Read moves the forward-only reader one row at a time. Each pass builds a new
                ' BienImmobilier, so no value can carry over from one row into the next.
                While _dr.Read
                    Dim newObj As BienImmobilier = New BienImmobilier
                    ' ID_ITEM is present in all four joined tables, but the joins make the copies
                    ' equal, so this read gives the same value whichever copy the reader resolves.
                    ' It has no DBNull check.
                    newObj.IdItem = _dr.GetInt32("ID_ITEM")
                    ' NULL text is handled two ways. LIBELLE, REFERENCE, IMMATRICULATION and most
                    ' other text columns become Nothing. PATH_IMG, the two descriptions and
                    ' CHEMIN_PHOTO become an empty string. Code that uses these objects has to
                    ' treat both Nothing and an empty string as no text.
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then newObj.Libelle = _dr.GetString("LIBELLE") Else newObj.Libelle = Nothing
                    If _dr.Item("REFERENCE") IsNot DBNull.Value Then newObj.Reference = _dr.GetString("REFERENCE") Else newObj.Reference = Nothing
                    If _dr.Item("IMMATRICULATION") IsNot DBNull.Value Then newObj.Immatriculation = _dr.GetString("IMMATRICULATION") Else newObj.Immatriculation = Nothing
                    ' Both ids are kept only when both are above zero; otherwise both are set to
                    ' 0. For example, ID_ACTIVITE = 4 with ID_GROUP = 0 gives IdActiviteType = 0
                    ' and IdItemGroup = 0. The operator is And, not AndAlso, so both columns are
                    ' always read, and a NULL in either one throws before the comparison is made.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        newObj.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        newObj.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        newObj.IdActiviteType = 0
                        newObj.IdItemGroup = 0
                    End If
                    ' A NULL rental state reads as False and looks the same as a stored False.
                    If _dr.Item("ETAT_LOC") IsNot DBNull.Value Then newObj.EtatLocation = _dr.GetBoolean("ETAT_LOC") Else newObj.EtatLocation = False
                    ' ORDRE_AFFICHAGE is read without a NULL check. A NULL here makes the whole
                    ' loader throw.
                    newObj.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If _dr.Item("PATH_IMG") IsNot DBNull.Value Then newObj.PathImageItem = _dr.GetString("PATH_IMG") Else newObj.PathImageItem = String.Empty
                    If _dr.Item("DESCRIPTION_COURTE") IsNot DBNull.Value Then newObj.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE") Else newObj.DescriptionCourte = String.Empty
                    If _dr.Item("DESCRIPTION_LONGUE") IsNot DBNull.Value Then newObj.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE") Else newObj.DescriptionLongue = String.Empty
                    ' A NULL stock quantity reads as 0. STOCK_ALLOW_NEGATIF on the next line has
                    ' no NULL check, so it must be set on every `item` row this query returns.
                    If _dr.Item("STOCK_QTY") IsNot DBNull.Value Then newObj.StockQty = _dr.GetDecimal("STOCK_QTY") Else newObj.StockQty = 0
                    newObj.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

                    ' ID_KEY and TYPE_BIEN are read without NULL checks, so every `bien_immo` row
                    ' reached by the join needs both. TYPE_BIEN is read through GetInt16, so the
                    ' stored code has to fit the Int16 range, -32768 to 32767.
                    newObj.IdKey = _dr.GetInt32("ID_KEY")
                    newObj.IdTypeBienImmo = _dr.GetInt16("TYPE_BIEN")
                    If _dr.Item("EMPLACEMENT") IsNot DBNull.Value Then newObj.Emplacement = _dr.GetString("EMPLACEMENT") Else newObj.Emplacement = Nothing
                    ' The tariff id is assigned again from the same column where TarifBaseItem is
                    ' filled further down, so both reads give the same number. TarifBaseItem and
                    ' AdresseBien are used without a Nothing check, so New BienImmobilier must
                    ' already have created both objects.
                    newObj.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    ' IdAdresse first takes the address id stored on the detail row, and is
                    ' overwritten later by `adresse`.ID_ADRESSE. The join links `adresse` by
                    ' ID_ITEM rather than by this id, so the final value is the id of the joined
                    ' address row, which can differ from ID_ADRESSE_BIEN.
                    newObj.AdresseBien.IdAdresse = _dr.GetInt32("ID_ADRESSE_BIEN")
                    ' REMARQUE is read by name here and once more into Remarque. Both resolve the
                    ' first column of that name, the one of `bien_immo`. The address note is read
                    ' from the last one, the one of `adresse`.
                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then newObj.Remarque = _dr.GetString("REMARQUE") Else newObj.Remarque = Nothing
                    ' Surface and maximum capacity are read with GetString and kept as text. A
                    ' NULL gives Nothing.
                    If _dr.Item("SURFACE") IsNot DBNull.Value Then newObj.Surface = _dr.GetString("SURFACE") Else newObj.Surface = Nothing
                    If _dr.Item("CAPACITE_MAX") IsNot DBNull.Value Then newObj.CapaciteMax = _dr.GetString("CAPACITE_MAX") Else newObj.CapaciteMax = Nothing
                    ' The seven NB_ counts are read with GetInt16 and no NULL check. Each must be
                    ' stored and fit Int16, and a NULL in any one of them ends the whole list load
                    ' with an exception.
                    newObj.NbPiece = _dr.GetInt16("NB_PIECE")
                    newObj.NbCuisine = _dr.GetInt16("NB_CUISINE")
                    newObj.NbChambre = _dr.GetInt16("NB_CHAMBRE")
                    newObj.NbSalleBain = _dr.GetInt16("NB_SALLE_BAIN")
                    newObj.NbLit1P = _dr.GetInt16("NB_LIT_1P")
                    newObj.NbLit2P = _dr.GetInt16("NB_LIT_2P")
                    newObj.NbLitBebe = _dr.GetInt16("NB_LIT_BEBE")
                    ' The equipment, service and proximity flags are read with GetBoolean and no
                    ' NULL check. A NULL in any flag column makes the whole call throw.
                    newObj.CaveOK = _dr.GetBoolean("CAVE")
                    newObj.BalconOK = _dr.GetBoolean("BALCON")
                    newObj.AscenseurOK = _dr.GetBoolean("ASCENSEUR")
                    newObj.InterphoneOK = _dr.GetBoolean("INTERPHONE")
                    newObj.JardinOK = _dr.GetBoolean("JARDIN")
                    newObj.ParkingOK = _dr.GetBoolean("PARKING")
                    newObj.TerrasseOK = _dr.GetBoolean("TERRASSE")
                    newObj.ChemineeOK = _dr.GetBoolean("CHEMINEE")
                    newObj.AccesHandicapOK = _dr.GetBoolean("ACCES_HANDICAP")
                    newObj.AnimauxAccepterOK = _dr.GetBoolean("ANIMAUX_ACCEPTE")
                    newObj.EquipementBebeOK = _dr.GetBoolean("EQUIPEMENT_BEBE")
                    newObj.BienMeublerOK = _dr.GetBoolean("BIEN_MEUBLER")
                    newObj.JardinClosOK = _dr.GetBoolean("JARDIN_CLOS")
                    newObj.ParkingFermerOK = _dr.GetBoolean("PARKING_FERMER")
                    newObj.SalleAMangerOK = _dr.GetBoolean("SALLE_MANGER")
                    newObj.CuisineEquipeeOK = _dr.GetBoolean("CUISINE_EQUIPEE")
                    newObj.GardienOK = _dr.GetBoolean("GARDIEN")
                    newObj.MaitreNageurOK = _dr.GetBoolean("MAITRE_NAGEUR")
                    newObj.FemmeMenageOK = _dr.GetBoolean("FEMME_MENAGE")
                    newObj.AgenceNettoyageOK = _dr.GetBoolean("NETTOYAGE_FIN_SEJOUR")
                    newObj.FournitureDrapOK = _dr.GetBoolean("FOURNITURE_DRAP")
                    newObj.FournitureLingeOK = _dr.GetBoolean("FOURNITURE_LINGE")
                    newObj.FournitureVaisselleOK = _dr.GetBoolean("FOURNITURE_VAISSELLE")
                    newObj.EauPotableOK = _dr.GetBoolean("EAU_POTABLE")
                    newObj.ElectriciteOK = _dr.GetBoolean("ELECTRICITE")
                    newObj.ChauffageOK = _dr.GetBoolean("CHAUFFAGE")
                    newObj.ClimatisationOK = _dr.GetBoolean("CLIMATISATION")
                    newObj.WifiOK = _dr.GetBoolean("WIFI")
                    newObj.InternetOK = _dr.GetBoolean("INTERNET")
                    newObj.SanitaireOK = _dr.GetBoolean("SANITAIRE")
                    newObj.DoucheOK = _dr.GetBoolean("DOUCHE")
                    newObj.BaignoireOK = _dr.GetBoolean("BAIGNOIRE")
                    newObj.WcOK = _dr.GetBoolean("WC")
                    newObj.WcSeparerOK = _dr.GetBoolean("WC_SEPARER")
                    newObj.PiscineOK = _dr.GetBoolean("PISCINE")
                    newObj.PiscineChauffeeOK = _dr.GetBoolean("PISCINE_CHAUFFEE")
                    newObj.PiscineCouverteOK = _dr.GetBoolean("PISCINE_COUVERTE")
                    newObj.TobogganAquatiqueOK = _dr.GetBoolean("TOBOGGAN_AQUA")
                    newObj.SaunaJacuzziOK = _dr.GetBoolean("SAUNA_JACUZZI")
                    newObj.JeuAdulteOK = _dr.GetBoolean("JEU_ADULTE")
                    newObj.JeuEnfantOK = _dr.GetBoolean("JEU_ENFANT")
                    newObj.MiniGolfOK = _dr.GetBoolean("MINI_GOLF")
                    newObj.FrigoOK = _dr.GetBoolean("FRIGO")
                    newObj.LaveVaisselleOK = _dr.GetBoolean("LAVE_VAISSELLE")
                    newObj.LaveLingeOK = _dr.GetBoolean("LAVE_LINGE")
                    newObj.MicroOndeOK = _dr.GetBoolean("MICRO_ONDE")
                    newObj.SalonJardinOK = _dr.GetBoolean("SALON_JARDIN")
                    newObj.BarbecueOK = _dr.GetBoolean("BARBECUE")
                    newObj.OrdinateurOK = _dr.GetBoolean("ORDINATEUR")
                    newObj.ProximiteMer = _dr.GetBoolean("PROXY_MER")
                    newObj.ProximiteMontagne = _dr.GetBoolean("PROXY_MONTAGNE")
                    newObj.ProximiteLac = _dr.GetBoolean("PROXY_LAC")
                    newObj.ProximiteRiviere = _dr.GetBoolean("PROXY_RIVIERE")
                    newObj.ProximiteCampagne = _dr.GetBoolean("PROXY_CAMPAGNE")
                    newObj.ProximiteForet = _dr.GetBoolean("PROXY_FORET")
                    newObj.ProximiteEquitation = _dr.GetBoolean("PROXY_EQUITATION")
                    newObj.ProximiteVelo = _dr.GetBoolean("PROXY_VELO")
                    newObj.ProximiteRandonnee = _dr.GetBoolean("PROXY_RANDONNEE")
                    newObj.ProximiteTennis = _dr.GetBoolean("PROXY_TENNIS")
                    newObj.ProximiteBaignade = _dr.GetBoolean("PROXY_BAIGNADE")
                    newObj.ProximitePlongee = _dr.GetBoolean("PROXY_PLONGEE")
                    newObj.ProximiteSportAerien = _dr.GetBoolean("PROXY_SPORT_AERIEN")
                    newObj.ProximiteSportNautique = _dr.GetBoolean("PROXY_SPORT_NAUTIQUE")
                    newObj.ProximiteSkiFond = _dr.GetBoolean("PROXY_SKI_FOND")
                    newObj.ProximiteSkiPiste = _dr.GetBoolean("PROXY_SKI_PISTE")
                    newObj.ProximiteEscalade = _dr.GetBoolean("PROXY_ESCALADE")
                    newObj.ProximitePeche = _dr.GetBoolean("PROXY_PECHE")
                    newObj.ProximiteCommerce = _dr.GetBoolean("PROXY_COMMERCE")
                    newObj.ProximiteGare = _dr.GetBoolean("PROXY_GARE")
                    newObj.ProximiteAeroport = _dr.GetBoolean("PROXY_AEROPORT")
                    newObj.ProximiteMetro = _dr.GetBoolean("PROXY_METRO")
                    newObj.ProximiteDiscotheque = _dr.GetBoolean("PROXY_DISCOTHEQUE")
                    newObj.ProximitePiscine = _dr.GetBoolean("PROXY_PISCINE")
                    newObj.ProximiteRestaurant = _dr.GetBoolean("PROXY_RESTAURANT")
                    newObj.ProximiteThalasso = _dr.GetBoolean("PROXY_THALASSO")
                    newObj.ProximiteCasino = _dr.GetBoolean("PROXY_CASINO")
                    newObj.ProximiteFerme = _dr.GetBoolean("PROXY_FERME")
                    ' The KM_ distances follow the same rule as the counts: GetInt16 with no NULL
                    ' check. Each must be stored and fit Int16, whether or not the matching PROXY_
                    ' flag is set.
                    newObj.KmProximiteMer = _dr.GetInt16("KM_MER")
                    newObj.KmProximiteMontagne = _dr.GetInt16("KM_MONTAGNE")
                    newObj.KmProximiteLac = _dr.GetInt16("KM_LAC")
                    newObj.KmProximiteRiviere = _dr.GetInt16("KM_RIVIERE")
                    newObj.KmProximiteCampagne = _dr.GetInt16("KM_CAMPAGNE")
                    newObj.KmProximiteForet = _dr.GetInt16("KM_FORET")
                    newObj.KmProximiteEquitation = _dr.GetInt16("KM_EQUITATION")
                    newObj.KmProximiteVelo = _dr.GetInt16("KM_VELO")
                    newObj.KmProximiteRandonnee = _dr.GetInt16("KM_RANDONNEE")
                    newObj.KmProximiteTennis = _dr.GetInt16("KM_TENNIS")
                    newObj.KmProximiteBaignade = _dr.GetInt16("KM_BAIGNADE")
                    newObj.KmProximitePlongee = _dr.GetInt16("KM_PLONGEE")
                    newObj.KmProximiteSportAerien = _dr.GetInt16("KM_SPORT_AERIEN")
                    newObj.KmProximiteSportNautique = _dr.GetInt16("KM_SPORT_NAUTIQUE")
                    newObj.KmProximiteSkiFond = _dr.GetInt16("KM_SKI_FOND")
                    newObj.KmProximiteSkiPiste = _dr.GetInt16("KM_SKI_PISTE")
                    newObj.KmProximiteEscalade = _dr.GetInt16("KM_ESCALADE")
                    newObj.KmProximitePeche = _dr.GetInt16("KM_PECHE")
                    newObj.KmProximiteCommerce = _dr.GetInt16("KM_COMMERCE")
                    newObj.KmProximiteGare = _dr.GetInt16("KM_GARE")
                    newObj.KmProximiteAeroport = _dr.GetInt16("KM_AEROPORT")
                    newObj.KmProximiteMetro = _dr.GetInt16("KM_METRO")
                    newObj.KmProximiteDiscotheque = _dr.GetInt16("KM_DISCOTHEQUE")
                    newObj.KmProximitePiscine = _dr.GetInt16("KM_PISCINE")
                    newObj.KmProximiteRestaurant = _dr.GetInt16("KM_RESTAURANT")
                    newObj.KmProximiteThalasso = _dr.GetInt16("KM_THALASSO")
                    newObj.KmProximiteCasino = _dr.GetInt16("KM_CASINO")
                    newObj.KmProximiteFerme = _dr.GetInt16("KM_FERME")
                    ' The two free-text proximity notes become Nothing when the column is NULL.
                    If _dr.Item("PROXY_COMPLEMENT") IsNot DBNull.Value Then newObj.ProximiteComplement = _dr.GetString("PROXY_COMPLEMENT") Else newObj.ProximiteComplement = Nothing
                    If _dr.Item("PROXY_EVT_CONNU") IsNot DBNull.Value Then newObj.ProximiteEventConnu = _dr.GetString("PROXY_EVT_CONNU") Else newObj.ProximiteEventConnu = Nothing
                    ' Every optional price column from here to TARIF_WIFI turns NULL into 0.
                    ' UpdateDetail writes these properties back as they are, so loading a row with
                    ' a NULL price and saving it stores 0 in that column.
                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then newObj.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN") Else newObj.TarifRepasMatin = 0
                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then newObj.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI") Else newObj.TarifRepasMidi = 0
                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then newObj.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR") Else newObj.TarifRepasSoir = 0
                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then newObj.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE") Else newObj.TarifHonoraireAgence = 0
                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then newObj.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE") Else newObj.TarifNettoyageFinSejour = 0
                    ' The TARIF_ASSURANCE column fills PourcentageAssurance. InsertDetail and
                    ' UpdateDetail write that same property back to TARIF_ASSURANCE, so the
                    ' mapping holds in both directions.
                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then newObj.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE") Else newObj.PourcentageAssurance = 0
                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then newObj.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR") Else newObj.TarifTaxeSejour = 0
                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then newObj.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP") Else newObj.TarifAdultSupp = 0
                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then newObj.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP") Else newObj.TarifEnfantSupp = 0
                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then newObj.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP") Else newObj.TarifFournitureDrap = 0
                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then newObj.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE") Else newObj.TarifFournitureLinge = 0
                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then newObj.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE") Else newObj.TarifFournitureVaisselle = 0
                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then newObj.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL") Else newObj.TarifAnimal = 0
                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then newObj.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE") Else newObj.TarifFemmeMenage = 0
                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then newObj.TarifInternet = _dr.GetDecimal("TARIF_INTERNET") Else newObj.TarifInternet = 0
                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then newObj.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE") Else newObj.TarifChauffage = 0
                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then newObj.TarifElec = _dr.GetDecimal("TARIF_ELEC") Else newObj.TarifElec = 0
                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then newObj.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI") Else newObj.TarifOrdinateur = 0
                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then newObj.TarifGaz = _dr.GetDecimal("TARIF_GAZ") Else newObj.TarifGaz = 0
                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then newObj.TarifEau = _dr.GetDecimal("TARIF_EAU") Else newObj.TarifEau = 0
                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then newObj.TarifWifi = _dr.GetDecimal("TARIF_WIFI") Else newObj.TarifWifi = 0
                    ' PathImageItem was already set from PATH_IMG above, and this line replaces
                    ' it. The CHEMIN_PHOTO value is therefore the one kept and the one the image
                    ' is loaded from. A NULL gives an empty string, for which the File.Exists test
                    ' below is False.
                    If _dr.Item("CHEMIN_PHOTO") IsNot DBNull.Value Then newObj.PathImageItem = _dr.GetString("CHEMIN_PHOTO") Else newObj.PathImageItem = ""
                    ' File.Exists returns False rather than throwing for an empty path, a missing
                    ' file or a path the process cannot see, so all those cases leave ImageItem as
                    ' Nothing. The check and the load are separate steps, so a file removed
                    ' between them makes FromFile throw.
                    If System.IO.File.Exists(newObj.PathImageItem) Then
                        ' Image.FromFile keeps the file open until the Image is disposed. A file
                        ' that exists but is not a readable image throws, and the catch below
                        ' passes that on to the caller.
                        newObj.ImageItem = Image.FromFile(newObj.PathImageItem)
                    Else
                        newObj.ImageItem = Nothing
                    End If
                    ' Replaces the id taken from ID_ADRESSE_BIEN with the id of the joined
                    ' `adresse` row. UpdateAdresseBien, UpdateDetail and DeleteAdresse later work
                    ' with this value.
                    newObj.AdresseBien.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    ' The address's item id comes from ID_ITEM, which is equal in all four joined
                    ' tables.
                    newObj.AdresseBien.IdItem = _dr.GetInt32("ID_ITEM")
                    ' ID_CLIENT, ID_EVT, ID_CHANTIER and ID_AGENCE have no NULL checks, so every
                    ' joined `adresse` row needs all four set. A NULL in any of them ends the load
                    ' with an exception.
                    newObj.AdresseBien.IdClient = _dr.GetInt32("ID_CLIENT")
                    newObj.AdresseBien.IdEvt = _dr.GetInt32("ID_EVT")
                    newObj.AdresseBien.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    newObj.AdresseBien.IdAgence = _dr.GetInt32("ID_AGENCE")
                    ' The address text fields from RAISON_SOCIAL to NOM_LIEU map NULL to Nothing.
                    ' The exceptions are CIVILITE and the three location ids further down, which
                    ' are read without a check.
                    If _dr.Item("RAISON_SOCIAL") IsNot DBNull.Value Then newObj.AdresseBien.RaisonSocial = _dr.GetString("RAISON_SOCIAL") Else newObj.AdresseBien.RaisonSocial = Nothing
                    newObj.AdresseBien.Civilite = _dr.GetInt16("CIVILITE")
                    If _dr.Item("NOM") IsNot DBNull.Value Then newObj.AdresseBien.Nom = _dr.GetString("NOM") Else newObj.AdresseBien.Nom = Nothing
                    If _dr.Item("PRENOM") IsNot DBNull.Value Then newObj.AdresseBien.Prenom = _dr.GetString("PRENOM") Else newObj.AdresseBien.Prenom = Nothing
                    If _dr.Item("NUMERO") IsNot DBNull.Value Then newObj.AdresseBien.Numero = _dr.GetString("NUMERO") Else newObj.AdresseBien.Numero = Nothing
                    If _dr.Item("ADRESSE1") IsNot DBNull.Value Then newObj.AdresseBien.AdresseLigne1 = _dr.GetString("ADRESSE1") Else newObj.AdresseBien.AdresseLigne1 = Nothing
                    If _dr.Item("ADRESSE2") IsNot DBNull.Value Then newObj.AdresseBien.AdresseLigne2 = _dr.GetString("ADRESSE2") Else newObj.AdresseBien.AdresseLigne2 = Nothing
                    If _dr.Item("CP") IsNot DBNull.Value Then newObj.AdresseBien.CodePostal = _dr.GetString("CP") Else newObj.AdresseBien.CodePostal = Nothing
                    If _dr.Item("VILLE") IsNot DBNull.Value Then newObj.AdresseBien.Ville = _dr.GetString("VILLE") Else newObj.AdresseBien.Ville = Nothing
                    If _dr.Item("TEL1") IsNot DBNull.Value Then newObj.AdresseBien.Tel1 = _dr.GetString("TEL1") Else newObj.AdresseBien.Tel1 = Nothing
                    If _dr.Item("TEL2") IsNot DBNull.Value Then newObj.AdresseBien.Tel2 = _dr.GetString("TEL2") Else newObj.AdresseBien.Tel2 = Nothing
                    If _dr.Item("TEL3") IsNot DBNull.Value Then newObj.AdresseBien.tel3 = _dr.GetString("TEL3") Else newObj.AdresseBien.tel3 = Nothing
                    If _dr.Item("FAX") IsNot DBNull.Value Then newObj.AdresseBien.Fax = _dr.GetString("FAX") Else newObj.AdresseBien.Fax = Nothing
                    If _dr.Item("MAIL1") IsNot DBNull.Value Then newObj.AdresseBien.Email1 = _dr.GetString("MAIL1") Else newObj.AdresseBien.Email1 = Nothing
                    If _dr.Item("MAIL2") IsNot DBNull.Value Then newObj.AdresseBien.Email2 = _dr.GetString("MAIL2") Else newObj.AdresseBien.Email2 = Nothing
                    ' ID_DEPARTEMENT, ID_REGION and ID_PAYS are read as Int16 with no NULL check,
                    ' so every joined address row must have all three set.
                    newObj.AdresseBien.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    newObj.AdresseBien.IdRegion = _dr.GetInt16("ID_REGION")
                    newObj.AdresseBien.IdPays = _dr.GetInt16("ID_PAYS")
                    If _dr.Item("GPS_LATITUDE") IsNot DBNull.Value Then newObj.AdresseBien.GPS_Coordonnees.Latitude = _dr.GetString("GPS_LATITUDE") Else newObj.AdresseBien.GPS_Coordonnees.Latitude = Nothing
                    If _dr.Item("GPS_LONGITUDE") IsNot DBNull.Value Then newObj.AdresseBien.GPS_Coordonnees.Longitude = _dr.GetString("GPS_LONGITUDE") Else newObj.AdresseBien.GPS_Coordonnees.Longitude = Nothing
                    If _dr.Item("PORTE") IsNot DBNull.Value Then newObj.AdresseBien.Porte = _dr.GetString("PORTE") Else newObj.AdresseBien.Porte = Nothing
                    If _dr.Item("ETAGE") IsNot DBNull.Value Then newObj.AdresseBien.Etage = _dr.GetString("ETAGE") Else newObj.AdresseBien.Etage = Nothing
                    If _dr.Item("BATIMENT") IsNot DBNull.Value Then newObj.AdresseBien.Batiment = _dr.GetString("BATIMENT") Else newObj.AdresseBien.Batiment = Nothing
                    If _dr.Item("ESCALIER") IsNot DBNull.Value Then newObj.AdresseBien.Escalier = _dr.GetString("ESCALIER") Else newObj.AdresseBien.Escalier = Nothing
                    If _dr.Item("NOM_LIEU") IsNot DBNull.Value Then newObj.AdresseBien.NomLieu = _dr.GetString("NOM_LIEU") Else newObj.AdresseBien.NomLieu = Nothing
                    ' Taking the last REMARQUE column picks the address note only while `adresse`
                    ' stays the last table joined, because SELECT * lists each table's columns in
                    ' join order. Adding a join after `adresse` to a table with its own REMARQUE
                    ' would change which note lands on AdresseBien.
                    Dim idxRemarqueAdresse As Integer = GetLastOrdinal(_dr, "REMARQUE")
                    If Not _dr.IsDBNull(idxRemarqueAdresse) Then newObj.AdresseBien.Remarque = _dr.GetString(idxRemarqueAdresse) Else newObj.AdresseBien.Remarque = Nothing

                    ' Set again from ID_TARIF_BASE, the same column as the earlier assignment, so
                    ' the value does not change. The next line gives TarifBaseItem the shared
                    ' ID_ITEM.
                    newObj.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    newObj.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")
                    ' The base tariffs come in three parallel sets with the suffixes _A, _B and
                    ' _C. Each set has the same thirteen columns, from TARIF_DEMI_H to
                    ' TARIF_ANNEE. Every one is read with GetDecimal, and NULL becomes 0.
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A") Else newObj.TarifBaseItem.Tarif_DemiH_A = 0
                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A") Else newObj.TarifBaseItem.Tarif_1H_A = 0
                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A") Else newObj.TarifBaseItem.Tarif_DemiJ_A = 0
                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A") Else newObj.TarifBaseItem.Tarif_1J_A = 0
                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A") Else newObj.TarifBaseItem.Tarif_2J_A = 0
                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A") Else newObj.TarifBaseItem.Tarif_3J_A = 0
                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A") Else newObj.TarifBaseItem.Tarif_4J_A = 0
                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A") Else newObj.TarifBaseItem.Tarif_5J_A = 0
                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A") Else newObj.TarifBaseItem.Tarif_Weekend_A = 0
                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A") Else newObj.TarifBaseItem.Tarif_Semaine_A = 0
                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A") Else newObj.TarifBaseItem.Tarif_Mois_A = 0
                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A") Else newObj.TarifBaseItem.Tarif_Trimestre_A = 0
                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A") Else newObj.TarifBaseItem.Tarif_Annee_A = 0

                    ' The _B set reads the same thirteen columns as the _A set and applies the
                    ' same NULL-to-0 rule.
                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B") Else newObj.TarifBaseItem.Tarif_DemiH_B = 0
                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B") Else newObj.TarifBaseItem.Tarif_1H_B = 0
                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B") Else newObj.TarifBaseItem.Tarif_DemiJ_B = 0
                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B") Else newObj.TarifBaseItem.Tarif_1J_B = 0
                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B") Else newObj.TarifBaseItem.Tarif_2J_B = 0
                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B") Else newObj.TarifBaseItem.Tarif_3J_B = 0
                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B") Else newObj.TarifBaseItem.Tarif_4J_B = 0
                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B") Else newObj.TarifBaseItem.Tarif_5J_B = 0
                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B") Else newObj.TarifBaseItem.Tarif_Weekend_B = 0
                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B") Else newObj.TarifBaseItem.Tarif_Semaine_B = 0
                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B") Else newObj.TarifBaseItem.Tarif_Mois_B = 0
                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B") Else newObj.TarifBaseItem.Tarif_Trimestre_B = 0
                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B") Else newObj.TarifBaseItem.Tarif_Annee_B = 0

                    ' The _C set completes the three tariff sets with the same columns and the
                    ' same rule.
                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C") Else newObj.TarifBaseItem.Tarif_DemiH_C = 0
                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C") Else newObj.TarifBaseItem.Tarif_1H_C = 0
                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C") Else newObj.TarifBaseItem.Tarif_DemiJ_C = 0
                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C") Else newObj.TarifBaseItem.Tarif_1J_C = 0
                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C") Else newObj.TarifBaseItem.Tarif_2J_C = 0
                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C") Else newObj.TarifBaseItem.Tarif_3J_C = 0
                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C") Else newObj.TarifBaseItem.Tarif_4J_C = 0
                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C") Else newObj.TarifBaseItem.Tarif_5J_C = 0
                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C") Else newObj.TarifBaseItem.Tarif_Weekend_C = 0
                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C") Else newObj.TarifBaseItem.Tarif_Semaine_C = 0
                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C") Else newObj.TarifBaseItem.Tarif_Mois_C = 0
                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C") Else newObj.TarifBaseItem.Tarif_Trimestre_C = 0
                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then newObj.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C") Else newObj.TarifBaseItem.Tarif_Annee_C = 0
                    ' The LLD_ amounts turn NULL into 0 like the tariffs. LLD_NB_LOYER, a few
                    ' lines down, is the only one converted from decimal to an integer.
                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then newObj.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1") Else newObj.TarifBaseItem.LLD_1erLoyer = 0
                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then newObj.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT") Else newObj.TarifBaseItem.LLD_LoyerSuivant = 0
                    ' The count is stored as a decimal and rounded to Int16 by Convert.ToInt16,
                    ' which rounds halves to the even neighbour: 2.5 gives 2, 3.5 gives 4. A value
                    ' above 32767 throws OverflowException, and the catch below passes it on to the
                    ' caller.
                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then newObj.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER")) Else newObj.TarifBaseItem.LLD_NbLoyer = 0
                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then newObj.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT") Else newObj.TarifBaseItem.LLD_OptionAchat = 0
                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then newObj.Remarque = _dr.GetString("REMARQUE") Else newObj.Remarque = Nothing
                    ' The object is added to the list only after every column of its row has been
                    ' read, so a row that throws is never added. The rethrow below then discards
                    ' the partial list as well, and the caller gets no list at all.
                    obj.Add(newObj)
                End While
            End If
            ' The list follows reader order, which for the SELECT methods of this class is
            ' ORDRE_AFFICHAGE ascending.
            Return obj
        Catch ex As Exception
            ' Every exception, not only database ones, is passed on to the caller with its
            ' detail.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills a single object from the reader. It has the same column rules as the list loader:
    ''' columns read without a NULL check must be non-null, and any failure is thrown to the caller.
    ''' </summary>
    Private Shared Function CreateSingleObjBienImmobilier(ByVal _dr As MySqlDataReader) As BienImmobilier
        Try
            ' One object is created before the loop and reused for every row, so the result is
            ' never Nothing, even when no row matches.
            Dim obj As BienImmobilier = New BienImmobilier
            If Not _dr Is Nothing Then
                ' Each pass assigns every field again, so with several rows the last row read sets
                ' the whole object. ImageItem is loaded again from the file on each pass.
                While _dr.Read
                    obj.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr.Item("LIBELLE") IsNot DBNull.Value Then obj.Libelle = _dr.GetString("LIBELLE") Else obj.Libelle = Nothing
                    If _dr.Item("REFERENCE") IsNot DBNull.Value Then obj.Reference = _dr.GetString("REFERENCE") Else obj.Reference = Nothing
                    If _dr.Item("IMMATRICULATION") IsNot DBNull.Value Then obj.Immatriculation = _dr.GetString("IMMATRICULATION") Else obj.Immatriculation = Nothing
                    ' Same rule as the list loader: both ids or neither. ID_ACTIVITE = 0 with
                    ' ID_GROUP = 3 gives 0 for both. Both columns are always read because And does
                    ' not short-circuit.
                    If _dr.GetInt16("ID_ACTIVITE") > 0 And _dr.GetInt16("ID_GROUP") > 0 Then
                        obj.IdActiviteType = _dr.GetInt16("ID_ACTIVITE")
                        obj.IdItemGroup = _dr.GetInt16("ID_GROUP")
                    Else
                        obj.IdActiviteType = 0
                        obj.IdItemGroup = 0
                    End If
                    If _dr.Item("ETAT_LOC") IsNot DBNull.Value Then obj.EtatLocation = _dr.GetBoolean("ETAT_LOC") Else obj.EtatLocation = False
                    ' ORDRE_AFFICHAGE, STOCK_ALLOW_NEGATIF, ID_KEY and TYPE_BIEN have no NULL
                    ' check here either. One matching row with a NULL in any of them makes the
                    ' lookup throw instead of returning an object.
                    obj.OrdreAffichage = _dr.GetInt32("ORDRE_AFFICHAGE")
                    If _dr.Item("PATH_IMG") IsNot DBNull.Value Then obj.PathImageItem = _dr.GetString("PATH_IMG") Else obj.PathImageItem = String.Empty
                    If _dr.Item("DESCRIPTION_COURTE") IsNot DBNull.Value Then obj.DescriptionCourte = _dr.GetString("DESCRIPTION_COURTE") Else obj.DescriptionCourte = String.Empty
                    If _dr.Item("DESCRIPTION_LONGUE") IsNot DBNull.Value Then obj.DescriptionLongue = _dr.GetString("DESCRIPTION_LONGUE") Else obj.DescriptionLongue = String.Empty
                    If _dr.Item("STOCK_QTY") IsNot DBNull.Value Then obj.StockQty = _dr.GetDecimal("STOCK_QTY") Else obj.StockQty = 0
                    obj.StockAllowNegatif = _dr.GetBoolean("STOCK_ALLOW_NEGATIF")

                    obj.IdKey = _dr.GetInt32("ID_KEY")
                    obj.IdTypeBienImmo = _dr.GetInt16("TYPE_BIEN")
                    If _dr.Item("EMPLACEMENT") IsNot DBNull.Value Then obj.Emplacement = _dr.GetString("EMPLACEMENT") Else obj.Emplacement = Nothing
                    ' As in the list loader, the tariff id is read twice from the same column.
                    ' IdAdresse takes ID_ADRESSE_BIEN here and is replaced later by the joined
                    ' row's ID_ADRESSE.
                    obj.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    obj.AdresseBien.IdAdresse = _dr.GetInt32("ID_ADRESSE_BIEN")
                    ' REMARQUE is read by name here and once more at the end, both from the column
                    ' of `bien_immo`. The address note is read from the column of `adresse`.
                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then obj.Remarque = _dr.GetString("REMARQUE") Else obj.Remarque = Nothing
                    If _dr.Item("SURFACE") IsNot DBNull.Value Then obj.Surface = _dr.GetString("SURFACE") Else obj.Surface = Nothing
                    If _dr.Item("CAPACITE_MAX") IsNot DBNull.Value Then obj.CapaciteMax = _dr.GetString("CAPACITE_MAX") Else obj.CapaciteMax = Nothing
                    ' The counts, flags and distances below are read exactly as in the list
                    ' loader, with GetInt16 or GetBoolean and no NULL check.
                    obj.NbPiece = _dr.GetInt16("NB_PIECE")
                    obj.NbCuisine = _dr.GetInt16("NB_CUISINE")
                    obj.NbChambre = _dr.GetInt16("NB_CHAMBRE")
                    obj.NbSalleBain = _dr.GetInt16("NB_SALLE_BAIN")
                    obj.NbLit1P = _dr.GetInt16("NB_LIT_1P")
                    obj.NbLit2P = _dr.GetInt16("NB_LIT_2P")
                    obj.NbLitBebe = _dr.GetInt16("NB_LIT_BEBE")
                    obj.CaveOK = _dr.GetBoolean("CAVE")
                    obj.BalconOK = _dr.GetBoolean("BALCON")
                    obj.AscenseurOK = _dr.GetBoolean("ASCENSEUR")
                    obj.InterphoneOK = _dr.GetBoolean("INTERPHONE")
                    obj.JardinOK = _dr.GetBoolean("JARDIN")
                    obj.ParkingOK = _dr.GetBoolean("PARKING")
                    obj.TerrasseOK = _dr.GetBoolean("TERRASSE")
                    obj.ChemineeOK = _dr.GetBoolean("CHEMINEE")
                    obj.AccesHandicapOK = _dr.GetBoolean("ACCES_HANDICAP")
                    obj.AnimauxAccepterOK = _dr.GetBoolean("ANIMAUX_ACCEPTE")
                    obj.EquipementBebeOK = _dr.GetBoolean("EQUIPEMENT_BEBE")
                    obj.BienMeublerOK = _dr.GetBoolean("BIEN_MEUBLER")
                    obj.JardinClosOK = _dr.GetBoolean("JARDIN_CLOS")
                    obj.ParkingFermerOK = _dr.GetBoolean("PARKING_FERMER")
                    obj.SalleAMangerOK = _dr.GetBoolean("SALLE_MANGER")
                    obj.CuisineEquipeeOK = _dr.GetBoolean("CUISINE_EQUIPEE")
                    obj.GardienOK = _dr.GetBoolean("GARDIEN")
                    obj.MaitreNageurOK = _dr.GetBoolean("MAITRE_NAGEUR")
                    obj.FemmeMenageOK = _dr.GetBoolean("FEMME_MENAGE")
                    obj.AgenceNettoyageOK = _dr.GetBoolean("NETTOYAGE_FIN_SEJOUR")
                    obj.FournitureDrapOK = _dr.GetBoolean("FOURNITURE_DRAP")
                    obj.FournitureLingeOK = _dr.GetBoolean("FOURNITURE_LINGE")
                    obj.FournitureVaisselleOK = _dr.GetBoolean("FOURNITURE_VAISSELLE")
                    obj.EauPotableOK = _dr.GetBoolean("EAU_POTABLE")
                    obj.ElectriciteOK = _dr.GetBoolean("ELECTRICITE")
                    obj.ChauffageOK = _dr.GetBoolean("CHAUFFAGE")
                    obj.ClimatisationOK = _dr.GetBoolean("CLIMATISATION")
                    obj.WifiOK = _dr.GetBoolean("WIFI")
                    obj.InternetOK = _dr.GetBoolean("INTERNET")
                    obj.SanitaireOK = _dr.GetBoolean("SANITAIRE")
                    obj.DoucheOK = _dr.GetBoolean("DOUCHE")
                    obj.BaignoireOK = _dr.GetBoolean("BAIGNOIRE")
                    obj.WcOK = _dr.GetBoolean("WC")
                    obj.WcSeparerOK = _dr.GetBoolean("WC_SEPARER")
                    obj.PiscineOK = _dr.GetBoolean("PISCINE")
                    obj.PiscineChauffeeOK = _dr.GetBoolean("PISCINE_CHAUFFEE")
                    obj.PiscineCouverteOK = _dr.GetBoolean("PISCINE_COUVERTE")
                    obj.TobogganAquatiqueOK = _dr.GetBoolean("TOBOGGAN_AQUA")
                    obj.SaunaJacuzziOK = _dr.GetBoolean("SAUNA_JACUZZI")
                    obj.JeuAdulteOK = _dr.GetBoolean("JEU_ADULTE")
                    obj.JeuEnfantOK = _dr.GetBoolean("JEU_ENFANT")
                    obj.MiniGolfOK = _dr.GetBoolean("MINI_GOLF")
                    obj.FrigoOK = _dr.GetBoolean("FRIGO")
                    obj.LaveVaisselleOK = _dr.GetBoolean("LAVE_VAISSELLE")
                    obj.LaveLingeOK = _dr.GetBoolean("LAVE_LINGE")
                    obj.MicroOndeOK = _dr.GetBoolean("MICRO_ONDE")
                    obj.SalonJardinOK = _dr.GetBoolean("SALON_JARDIN")
                    obj.BarbecueOK = _dr.GetBoolean("BARBECUE")
                    obj.OrdinateurOK = _dr.GetBoolean("ORDINATEUR")
                    obj.ProximiteMer = _dr.GetBoolean("PROXY_MER")
                    obj.ProximiteMontagne = _dr.GetBoolean("PROXY_MONTAGNE")
                    obj.ProximiteLac = _dr.GetBoolean("PROXY_LAC")
                    obj.ProximiteRiviere = _dr.GetBoolean("PROXY_RIVIERE")
                    obj.ProximiteCampagne = _dr.GetBoolean("PROXY_CAMPAGNE")
                    obj.ProximiteForet = _dr.GetBoolean("PROXY_FORET")
                    obj.ProximiteEquitation = _dr.GetBoolean("PROXY_EQUITATION")
                    obj.ProximiteVelo = _dr.GetBoolean("PROXY_VELO")
                    obj.ProximiteRandonnee = _dr.GetBoolean("PROXY_RANDONNEE")
                    obj.ProximiteTennis = _dr.GetBoolean("PROXY_TENNIS")
                    obj.ProximiteBaignade = _dr.GetBoolean("PROXY_BAIGNADE")
                    obj.ProximitePlongee = _dr.GetBoolean("PROXY_PLONGEE")
                    obj.ProximiteSportAerien = _dr.GetBoolean("PROXY_SPORT_AERIEN")
                    obj.ProximiteSportNautique = _dr.GetBoolean("PROXY_SPORT_NAUTIQUE")
                    obj.ProximiteSkiFond = _dr.GetBoolean("PROXY_SKI_FOND")
                    obj.ProximiteSkiPiste = _dr.GetBoolean("PROXY_SKI_PISTE")
                    obj.ProximiteEscalade = _dr.GetBoolean("PROXY_ESCALADE")
                    obj.ProximitePeche = _dr.GetBoolean("PROXY_PECHE")
                    obj.ProximiteCommerce = _dr.GetBoolean("PROXY_COMMERCE")
                    obj.ProximiteGare = _dr.GetBoolean("PROXY_GARE")
                    obj.ProximiteAeroport = _dr.GetBoolean("PROXY_AEROPORT")
                    obj.ProximiteMetro = _dr.GetBoolean("PROXY_METRO")
                    obj.ProximiteDiscotheque = _dr.GetBoolean("PROXY_DISCOTHEQUE")
                    obj.ProximitePiscine = _dr.GetBoolean("PROXY_PISCINE")
                    obj.ProximiteRestaurant = _dr.GetBoolean("PROXY_RESTAURANT")
                    obj.ProximiteThalasso = _dr.GetBoolean("PROXY_THALASSO")
                    obj.ProximiteCasino = _dr.GetBoolean("PROXY_CASINO")
                    obj.ProximiteFerme = _dr.GetBoolean("PROXY_FERME")
                    obj.KmProximiteMer = _dr.GetInt16("KM_MER")
                    obj.KmProximiteMontagne = _dr.GetInt16("KM_MONTAGNE")
                    obj.KmProximiteLac = _dr.GetInt16("KM_LAC")
                    obj.KmProximiteRiviere = _dr.GetInt16("KM_RIVIERE")
                    obj.KmProximiteCampagne = _dr.GetInt16("KM_CAMPAGNE")
                    obj.KmProximiteForet = _dr.GetInt16("KM_FORET")
                    obj.KmProximiteEquitation = _dr.GetInt16("KM_EQUITATION")
                    obj.KmProximiteVelo = _dr.GetInt16("KM_VELO")
                    obj.KmProximiteRandonnee = _dr.GetInt16("KM_RANDONNEE")
                    obj.KmProximiteTennis = _dr.GetInt16("KM_TENNIS")
                    obj.KmProximiteBaignade = _dr.GetInt16("KM_BAIGNADE")
                    obj.KmProximitePlongee = _dr.GetInt16("KM_PLONGEE")
                    obj.KmProximiteSportAerien = _dr.GetInt16("KM_SPORT_AERIEN")
                    obj.KmProximiteSportNautique = _dr.GetInt16("KM_SPORT_NAUTIQUE")
                    obj.KmProximiteSkiFond = _dr.GetInt16("KM_SKI_FOND")
                    obj.KmProximiteSkiPiste = _dr.GetInt16("KM_SKI_PISTE")
                    obj.KmProximiteEscalade = _dr.GetInt16("KM_ESCALADE")
                    obj.KmProximitePeche = _dr.GetInt16("KM_PECHE")
                    obj.KmProximiteCommerce = _dr.GetInt16("KM_COMMERCE")
                    obj.KmProximiteGare = _dr.GetInt16("KM_GARE")
                    obj.KmProximiteAeroport = _dr.GetInt16("KM_AEROPORT")
                    obj.KmProximiteMetro = _dr.GetInt16("KM_METRO")
                    obj.KmProximiteDiscotheque = _dr.GetInt16("KM_DISCOTHEQUE")
                    obj.KmProximitePiscine = _dr.GetInt16("KM_PISCINE")
                    obj.KmProximiteRestaurant = _dr.GetInt16("KM_RESTAURANT")
                    obj.KmProximiteThalasso = _dr.GetInt16("KM_THALASSO")
                    obj.KmProximiteCasino = _dr.GetInt16("KM_CASINO")
                    obj.KmProximiteFerme = _dr.GetInt16("KM_FERME")
                    ' Free text becomes Nothing and prices become 0 on NULL, matching the list
                    ' loader column for column.
                    If _dr.Item("PROXY_COMPLEMENT") IsNot DBNull.Value Then obj.ProximiteComplement = _dr.GetString("PROXY_COMPLEMENT") Else obj.ProximiteComplement = Nothing
                    If _dr.Item("PROXY_EVT_CONNU") IsNot DBNull.Value Then obj.ProximiteEventConnu = _dr.GetString("PROXY_EVT_CONNU") Else obj.ProximiteEventConnu = Nothing
                    If _dr.Item("TARIF_REPAS_MATIN") IsNot DBNull.Value Then obj.TarifRepasMatin = _dr.GetDecimal("TARIF_REPAS_MATIN") Else obj.TarifRepasMatin = 0
                    If _dr.Item("TARIF_REPAS_MIDI") IsNot DBNull.Value Then obj.TarifRepasMidi = _dr.GetDecimal("TARIF_REPAS_MIDI") Else obj.TarifRepasMidi = 0
                    If _dr.Item("TARIF_REPAS_SOIR") IsNot DBNull.Value Then obj.TarifRepasSoir = _dr.GetDecimal("TARIF_REPAS_SOIR") Else obj.TarifRepasSoir = 0
                    If _dr.Item("TARIF_HONORAIRE_AGENCE") IsNot DBNull.Value Then obj.TarifHonoraireAgence = _dr.GetDecimal("TARIF_HONORAIRE_AGENCE") Else obj.TarifHonoraireAgence = 0
                    If _dr.Item("TARIF_NETTOYAGE") IsNot DBNull.Value Then obj.TarifNettoyageFinSejour = _dr.GetDecimal("TARIF_NETTOYAGE") Else obj.TarifNettoyageFinSejour = 0
                    If _dr.Item("TARIF_ASSURANCE") IsNot DBNull.Value Then obj.PourcentageAssurance = _dr.GetDecimal("TARIF_ASSURANCE") Else obj.PourcentageAssurance = 0
                    If _dr.Item("TARIF_TAXE_SEJOUR") IsNot DBNull.Value Then obj.TarifTaxeSejour = _dr.GetDecimal("TARIF_TAXE_SEJOUR") Else obj.TarifTaxeSejour = 0
                    If _dr.Item("TARIF_ADULT_SUPP") IsNot DBNull.Value Then obj.TarifAdultSupp = _dr.GetDecimal("TARIF_ADULT_SUPP") Else obj.TarifAdultSupp = 0
                    If _dr.Item("TARIF_ENFANT_SUPP") IsNot DBNull.Value Then obj.TarifEnfantSupp = _dr.GetDecimal("TARIF_ENFANT_SUPP") Else obj.TarifEnfantSupp = 0
                    If _dr.Item("TARIF_DRAP") IsNot DBNull.Value Then obj.TarifFournitureDrap = _dr.GetDecimal("TARIF_DRAP") Else obj.TarifFournitureDrap = 0
                    If _dr.Item("TARIF_LINGE") IsNot DBNull.Value Then obj.TarifFournitureLinge = _dr.GetDecimal("TARIF_LINGE") Else obj.TarifFournitureLinge = 0
                    If _dr.Item("TARIF_VAISSELLE") IsNot DBNull.Value Then obj.TarifFournitureVaisselle = _dr.GetDecimal("TARIF_VAISSELLE") Else obj.TarifFournitureVaisselle = 0
                    If _dr.Item("TARIF_ANIMAL") IsNot DBNull.Value Then obj.TarifAnimal = _dr.GetDecimal("TARIF_ANIMAL") Else obj.TarifAnimal = 0
                    If _dr.Item("TARIF_FEMME_MENAGE") IsNot DBNull.Value Then obj.TarifFemmeMenage = _dr.GetDecimal("TARIF_FEMME_MENAGE") Else obj.TarifFemmeMenage = 0
                    If _dr.Item("TARIF_INTERNET") IsNot DBNull.Value Then obj.TarifInternet = _dr.GetDecimal("TARIF_INTERNET") Else obj.TarifInternet = 0
                    If _dr.Item("TARIF_CHAUFFAGE") IsNot DBNull.Value Then obj.TarifChauffage = _dr.GetDecimal("TARIF_CHAUFFAGE") Else obj.TarifChauffage = 0
                    If _dr.Item("TARIF_ELEC") IsNot DBNull.Value Then obj.TarifElec = _dr.GetDecimal("TARIF_ELEC") Else obj.TarifElec = 0
                    If _dr.Item("TARIF_ORDI") IsNot DBNull.Value Then obj.TarifOrdinateur = _dr.GetDecimal("TARIF_ORDI") Else obj.TarifOrdinateur = 0
                    If _dr.Item("TARIF_GAZ") IsNot DBNull.Value Then obj.TarifGaz = _dr.GetDecimal("TARIF_GAZ") Else obj.TarifGaz = 0
                    If _dr.Item("TARIF_EAU") IsNot DBNull.Value Then obj.TarifEau = _dr.GetDecimal("TARIF_EAU") Else obj.TarifEau = 0
                    If _dr.Item("TARIF_WIFI") IsNot DBNull.Value Then obj.TarifWifi = _dr.GetDecimal("TARIF_WIFI") Else obj.TarifWifi = 0
                    ' CHEMIN_PHOTO replaces the PATH_IMG value set above, exactly as in the list
                    ' loader. The image is then loaded from this path.
                    If _dr.Item("CHEMIN_PHOTO") IsNot DBNull.Value Then obj.PathImageItem = _dr.GetString("CHEMIN_PHOTO") Else obj.PathImageItem = ""
                    ' An empty or unreachable path leaves ImageItem as Nothing. An existing file
                    ' that is not a readable image throws out of the method.
                    If System.IO.File.Exists(obj.PathImageItem) Then
                        obj.ImageItem = Image.FromFile(obj.PathImageItem)
                    Else
                        obj.ImageItem = Nothing
                    End If
                    ' The address row's own ID_ADRESSE replaces the value from ID_ADRESSE_BIEN.
                    ' Update and Delete later use this id.
                    obj.AdresseBien.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    obj.AdresseBien.IdItem = _dr.GetInt32("ID_ITEM")
                    ' The address link ids here, and the location ids further down, have no NULL
                    ' check, so the lookup needs them all set on the joined address row.
                    obj.AdresseBien.IdClient = _dr.GetInt32("ID_CLIENT")
                    obj.AdresseBien.IdEvt = _dr.GetInt32("ID_EVT")
                    obj.AdresseBien.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    obj.AdresseBien.IdAgence = _dr.GetInt32("ID_AGENCE")
                    If _dr.Item("RAISON_SOCIAL") IsNot DBNull.Value Then obj.AdresseBien.RaisonSocial = _dr.GetString("RAISON_SOCIAL") Else obj.AdresseBien.RaisonSocial = Nothing
                    obj.AdresseBien.Civilite = _dr.GetInt16("CIVILITE")
                    If _dr.Item("NOM") IsNot DBNull.Value Then obj.AdresseBien.Nom = _dr.GetString("NOM") Else obj.AdresseBien.Nom = Nothing
                    If _dr.Item("PRENOM") IsNot DBNull.Value Then obj.AdresseBien.Prenom = _dr.GetString("PRENOM") Else obj.AdresseBien.Prenom = Nothing
                    If _dr.Item("NUMERO") IsNot DBNull.Value Then obj.AdresseBien.Numero = _dr.GetString("NUMERO") Else obj.AdresseBien.Numero = Nothing
                    If _dr.Item("ADRESSE1") IsNot DBNull.Value Then obj.AdresseBien.AdresseLigne1 = _dr.GetString("ADRESSE1") Else obj.AdresseBien.AdresseLigne1 = Nothing
                    If _dr.Item("ADRESSE2") IsNot DBNull.Value Then obj.AdresseBien.AdresseLigne2 = _dr.GetString("ADRESSE2") Else obj.AdresseBien.AdresseLigne2 = Nothing
                    If _dr.Item("CP") IsNot DBNull.Value Then obj.AdresseBien.CodePostal = _dr.GetString("CP") Else obj.AdresseBien.CodePostal = Nothing
                    If _dr.Item("VILLE") IsNot DBNull.Value Then obj.AdresseBien.Ville = _dr.GetString("VILLE") Else obj.AdresseBien.Ville = Nothing
                    If _dr.Item("TEL1") IsNot DBNull.Value Then obj.AdresseBien.Tel1 = _dr.GetString("TEL1") Else obj.AdresseBien.Tel1 = Nothing
                    If _dr.Item("TEL2") IsNot DBNull.Value Then obj.AdresseBien.Tel2 = _dr.GetString("TEL2") Else obj.AdresseBien.Tel2 = Nothing
                    If _dr.Item("TEL3") IsNot DBNull.Value Then obj.AdresseBien.tel3 = _dr.GetString("TEL3") Else obj.AdresseBien.tel3 = Nothing
                    If _dr.Item("FAX") IsNot DBNull.Value Then obj.AdresseBien.Fax = _dr.GetString("FAX") Else obj.AdresseBien.Fax = Nothing
                    If _dr.Item("MAIL1") IsNot DBNull.Value Then obj.AdresseBien.Email1 = _dr.GetString("MAIL1") Else obj.AdresseBien.Email1 = Nothing
                    If _dr.Item("MAIL2") IsNot DBNull.Value Then obj.AdresseBien.Email2 = _dr.GetString("MAIL2") Else obj.AdresseBien.Email2 = Nothing
                    obj.AdresseBien.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    obj.AdresseBien.IdRegion = _dr.GetInt16("ID_REGION")
                    obj.AdresseBien.IdPays = _dr.GetInt16("ID_PAYS")

                    If _dr.Item("GPS_LATITUDE") IsNot DBNull.Value Then obj.AdresseBien.GPS_Coordonnees.Latitude = _dr.GetString("GPS_LATITUDE") Else obj.AdresseBien.GPS_Coordonnees.Latitude = Nothing
                    If _dr.Item("GPS_LONGITUDE") IsNot DBNull.Value Then obj.AdresseBien.GPS_Coordonnees.Longitude = _dr.GetString("GPS_LONGITUDE") Else obj.AdresseBien.GPS_Coordonnees.Longitude = Nothing

                    If _dr.Item("PORTE") IsNot DBNull.Value Then obj.AdresseBien.Porte = _dr.GetString("PORTE") Else obj.AdresseBien.Porte = Nothing
                    If _dr.Item("ETAGE") IsNot DBNull.Value Then obj.AdresseBien.Etage = _dr.GetString("ETAGE") Else obj.AdresseBien.Etage = Nothing
                    If _dr.Item("BATIMENT") IsNot DBNull.Value Then obj.AdresseBien.Batiment = _dr.GetString("BATIMENT") Else obj.AdresseBien.Batiment = Nothing
                    If _dr.Item("ESCALIER") IsNot DBNull.Value Then obj.AdresseBien.Escalier = _dr.GetString("ESCALIER") Else obj.AdresseBien.Escalier = Nothing
                    If _dr.Item("NOM_LIEU") IsNot DBNull.Value Then obj.AdresseBien.NomLieu = _dr.GetString("NOM_LIEU") Else obj.AdresseBien.NomLieu = Nothing

                    Dim idxRemarqueAdresse As Integer = GetLastOrdinal(_dr, "REMARQUE")
                    If Not _dr.IsDBNull(idxRemarqueAdresse) Then obj.AdresseBien.Remarque = _dr.GetString(idxRemarqueAdresse) Else obj.AdresseBien.Remarque = Nothing

                    ' The tariff fields follow the list loader: three suffixed sets of thirteen
                    ' columns plus the LLD_ values, each NULL read as 0.
                    obj.TarifBaseItem.IdTarifsBaseItem = _dr.GetInt32("ID_TARIF_BASE")
                    obj.TarifBaseItem.IdItem = _dr.GetInt32("ID_ITEM")
                    If _dr.Item("TARIF_DEMI_H_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiH_A = _dr.GetDecimal("TARIF_DEMI_H_A") Else obj.TarifBaseItem.Tarif_DemiH_A = 0
                    If _dr.Item("TARIF_1H_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1H_A = _dr.GetDecimal("TARIF_1H_A") Else obj.TarifBaseItem.Tarif_1H_A = 0
                    If _dr.Item("TARIF_DEMI_J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiJ_A = _dr.GetDecimal("TARIF_DEMI_J_A") Else obj.TarifBaseItem.Tarif_DemiJ_A = 0
                    If _dr.Item("TARIF_1J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1J_A = _dr.GetDecimal("TARIF_1J_A") Else obj.TarifBaseItem.Tarif_1J_A = 0
                    If _dr.Item("TARIF_2J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_2J_A = _dr.GetDecimal("TARIF_2J_A") Else obj.TarifBaseItem.Tarif_2J_A = 0
                    If _dr.Item("TARIF_3J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_3J_A = _dr.GetDecimal("TARIF_3J_A") Else obj.TarifBaseItem.Tarif_3J_A = 0
                    If _dr.Item("TARIF_4J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_4J_A = _dr.GetDecimal("TARIF_4J_A") Else obj.TarifBaseItem.Tarif_4J_A = 0
                    If _dr.Item("TARIF_5J_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_5J_A = _dr.GetDecimal("TARIF_5J_A") Else obj.TarifBaseItem.Tarif_5J_A = 0
                    If _dr.Item("TARIF_WE_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Weekend_A = _dr.GetDecimal("TARIF_WE_A") Else obj.TarifBaseItem.Tarif_Weekend_A = 0
                    If _dr.Item("TARIF_SEMAINE_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Semaine_A = _dr.GetDecimal("TARIF_SEMAINE_A") Else obj.TarifBaseItem.Tarif_Semaine_A = 0
                    If _dr.Item("TARIF_MOIS_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Mois_A = _dr.GetDecimal("TARIF_MOIS_A") Else obj.TarifBaseItem.Tarif_Mois_A = 0
                    If _dr.Item("TARIF_TRIMESTRE_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Trimestre_A = _dr.GetDecimal("TARIF_TRIMESTRE_A") Else obj.TarifBaseItem.Tarif_Trimestre_A = 0
                    If _dr.Item("TARIF_ANNEE_A") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Annee_A = _dr.GetDecimal("TARIF_ANNEE_A") Else obj.TarifBaseItem.Tarif_Annee_A = 0

                    If _dr.Item("TARIF_DEMI_H_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiH_B = _dr.GetDecimal("TARIF_DEMI_H_B") Else obj.TarifBaseItem.Tarif_DemiH_B = 0
                    If _dr.Item("TARIF_1H_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1H_B = _dr.GetDecimal("TARIF_1H_B") Else obj.TarifBaseItem.Tarif_1H_B = 0
                    If _dr.Item("TARIF_DEMI_J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiJ_B = _dr.GetDecimal("TARIF_DEMI_J_B") Else obj.TarifBaseItem.Tarif_DemiJ_B = 0
                    If _dr.Item("TARIF_1J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1J_B = _dr.GetDecimal("TARIF_1J_B") Else obj.TarifBaseItem.Tarif_1J_B = 0
                    If _dr.Item("TARIF_2J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_2J_B = _dr.GetDecimal("TARIF_2J_B") Else obj.TarifBaseItem.Tarif_2J_B = 0
                    If _dr.Item("TARIF_3J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_3J_B = _dr.GetDecimal("TARIF_3J_B") Else obj.TarifBaseItem.Tarif_3J_B = 0
                    If _dr.Item("TARIF_4J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_4J_B = _dr.GetDecimal("TARIF_4J_B") Else obj.TarifBaseItem.Tarif_4J_B = 0
                    If _dr.Item("TARIF_5J_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_5J_B = _dr.GetDecimal("TARIF_5J_B") Else obj.TarifBaseItem.Tarif_5J_B = 0
                    If _dr.Item("TARIF_WE_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Weekend_B = _dr.GetDecimal("TARIF_WE_B") Else obj.TarifBaseItem.Tarif_Weekend_B = 0
                    If _dr.Item("TARIF_SEMAINE_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Semaine_B = _dr.GetDecimal("TARIF_SEMAINE_B") Else obj.TarifBaseItem.Tarif_Semaine_B = 0
                    If _dr.Item("TARIF_MOIS_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Mois_B = _dr.GetDecimal("TARIF_MOIS_B") Else obj.TarifBaseItem.Tarif_Mois_B = 0
                    If _dr.Item("TARIF_TRIMESTRE_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Trimestre_B = _dr.GetDecimal("TARIF_TRIMESTRE_B") Else obj.TarifBaseItem.Tarif_Trimestre_B = 0
                    If _dr.Item("TARIF_ANNEE_B") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Annee_B = _dr.GetDecimal("TARIF_ANNEE_B") Else obj.TarifBaseItem.Tarif_Annee_B = 0

                    If _dr.Item("TARIF_DEMI_H_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiH_C = _dr.GetDecimal("TARIF_DEMI_H_C") Else obj.TarifBaseItem.Tarif_DemiH_C = 0
                    If _dr.Item("TARIF_1H_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1H_C = _dr.GetDecimal("TARIF_1H_C") Else obj.TarifBaseItem.Tarif_1H_C = 0
                    If _dr.Item("TARIF_DEMI_J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_DemiJ_C = _dr.GetDecimal("TARIF_DEMI_J_C") Else obj.TarifBaseItem.Tarif_DemiJ_C = 0
                    If _dr.Item("TARIF_1J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_1J_C = _dr.GetDecimal("TARIF_1J_C") Else obj.TarifBaseItem.Tarif_1J_C = 0
                    If _dr.Item("TARIF_2J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_2J_C = _dr.GetDecimal("TARIF_2J_C") Else obj.TarifBaseItem.Tarif_2J_C = 0
                    If _dr.Item("TARIF_3J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_3J_C = _dr.GetDecimal("TARIF_3J_C") Else obj.TarifBaseItem.Tarif_3J_C = 0
                    If _dr.Item("TARIF_4J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_4J_C = _dr.GetDecimal("TARIF_4J_C") Else obj.TarifBaseItem.Tarif_4J_C = 0
                    If _dr.Item("TARIF_5J_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_5J_C = _dr.GetDecimal("TARIF_5J_C") Else obj.TarifBaseItem.Tarif_5J_C = 0
                    If _dr.Item("TARIF_WE_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Weekend_C = _dr.GetDecimal("TARIF_WE_C") Else obj.TarifBaseItem.Tarif_Weekend_C = 0
                    If _dr.Item("TARIF_SEMAINE_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Semaine_C = _dr.GetDecimal("TARIF_SEMAINE_C") Else obj.TarifBaseItem.Tarif_Semaine_C = 0
                    If _dr.Item("TARIF_MOIS_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Mois_C = _dr.GetDecimal("TARIF_MOIS_C") Else obj.TarifBaseItem.Tarif_Mois_C = 0
                    If _dr.Item("TARIF_TRIMESTRE_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Trimestre_C = _dr.GetDecimal("TARIF_TRIMESTRE_C") Else obj.TarifBaseItem.Tarif_Trimestre_C = 0
                    If _dr.Item("TARIF_ANNEE_C") IsNot DBNull.Value Then obj.TarifBaseItem.Tarif_Annee_C = _dr.GetDecimal("TARIF_ANNEE_C") Else obj.TarifBaseItem.Tarif_Annee_C = 0

                    If _dr.Item("LLD_LOYER_1") IsNot DBNull.Value Then obj.TarifBaseItem.LLD_1erLoyer = _dr.GetDecimal("LLD_LOYER_1") Else obj.TarifBaseItem.LLD_1erLoyer = 0
                    If _dr.Item("LLD_LOYER_SUIVANT") IsNot DBNull.Value Then obj.TarifBaseItem.LLD_LoyerSuivant = _dr.GetDecimal("LLD_LOYER_SUIVANT") Else obj.TarifBaseItem.LLD_LoyerSuivant = 0
                    ' Rounded half to even: 4.5 gives 4, 5.5 gives 6. A value outside the Int16
                    ' range throws out of the method.
                    If _dr.Item("LLD_NB_LOYER") IsNot DBNull.Value Then obj.TarifBaseItem.LLD_NbLoyer = Convert.ToInt16(_dr.GetDecimal("LLD_NB_LOYER")) Else obj.TarifBaseItem.LLD_NbLoyer = 0
                    If _dr.Item("LLD_OPTION_ACHAT") IsNot DBNull.Value Then obj.TarifBaseItem.LLD_OptionAchat = _dr.GetDecimal("LLD_OPTION_ACHAT") Else obj.TarifBaseItem.LLD_OptionAchat = 0

                    If _dr.Item("REMARQUE") IsNot DBNull.Value Then obj.Remarque = _dr.GetString("REMARQUE") Else obj.Remarque = Nothing
                End While
            End If
            ' With no rows, the object comes back exactly as its constructor built it. Callers
            ' have to check its fields to tell a missing id from a found one.
            Return obj
        Catch ex As Exception
            ' Any exception is passed on to the caller with its detail.
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "METHODES INSERT UPDATE DELETE************************************************************"

    ''******************************************************
    ''********************* INSERT *************************
    ''******************************************************
    Public Shared Function Insert(ByVal value As BienImmobilier) As Integer
        ' Writes one property across four tables in the order its ids require. The `item` row
        ' comes first and supplies the id. The tariff and address rows carry that id. The
        ' `bien_immo` row comes last because it stores the ids those two produced. The steps are
        ' separate calls with no transaction in this method, so an exception partway leaves the
        ' rows already written in place.
        Try
            Dim result As Integer = 0
            ' A Nothing value skips every write and returns 0.
            If value IsNot Nothing Then
                Dim item As Item = value
                If item IsNot Nothing Then
                    ' ItemData.Insert's return becomes the object's IdItem before anything else
                    ' runs, because each later step copies value.IdItem into its own row. If it
                    ' returns 57, the tariff, address and detail rows are all written with ID_ITEM
                    ' 57, and Insert returns 57.
                    value.IdItem = ItemData.Insert(item)
                    ' An id of 0 or less stops here. No tariff, address or detail row is written,
                    ' and that same id is returned as the result.
                    If value.IdItem > 0 Then
                        ' The tariff row is written before the detail row because InsertDetail
                        ' stores TarifBaseItem.IdTarifsBaseItem in bien_immo.ID_TARIF_BASE.
                        ' The insert writes the new tariff id into TarifBaseItem.
                        InsertTarifBase(value)

                        ' The address insert also has to come before InsertDetail, which stores
                        ' AdresseBien.IdAdresse in ID_ADRESSE_BIEN.
                        InsertAdresseBien(value)
                        InsertDetail(value)
                    End If
                    ' The return value is the item id, not a row count. The row counts returned by
                    ' the three helpers are discarded.
                    result = value.IdItem
                End If
            End If
            Return result
        Catch ex As MySqlException
            ' Only a MySqlException that reaches this method unwrapped is caught here.
            ' InsertAdresseBien and InsertDetail already turn their MySqlExceptions into plain
            ' Exceptions, which pass through this catch unchanged.
            Throw New Exception("Error request inserting Evt to Database: " + ex.Message)
        Finally
            ' conn here is whatever the last helper on this thread stored, normally the connection
            ' InsertDetail opened and already passed to FermeConnection. That same connection is
            ' handed to FermeConnection a second time.
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Gives TarifBaseItem the new item id and leaves the row write to TarifBaseItemData. With no
    ''' tariff object, or an item id of 0 or less, it writes nothing and returns 0. InsertDetail
    ''' reads TarifBaseItem without a check, so a full Insert needs TarifBaseItem set.
    ''' </summary>
    Private Shared Function InsertTarifBase(ByVal value As BienImmobilier) As Integer
        If value.TarifBaseItem IsNot Nothing AndAlso value.IdItem > 0 Then
            value.TarifBaseItem.IdItem = value.IdItem
            Return TarifBaseItemData.InsertTarifBase(value.TarifBaseItem)
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Links AdresseBien to the new item and inserts it as a new row. AdresseBien is used without a
    ''' Nothing check, so a missing address object raises NullReferenceException, which the
    ''' MySqlException catch below does not handle.
    ''' </summary>
    Private Shared Function InsertAdresseBien(ByVal value As BienImmobilier) As Integer
        Try
            If value.IdItem > 0 Then
                ' Clearing IdAdresse first drops any id that was copied into the object earlier.
                ' Whatever IdAdresse holds after AdresseData.Insert is what the method returns and
                ' what InsertDetail stores.
                value.AdresseBien.IdAdresse = 0
                value.AdresseBien.IdItem = value.IdItem
                ' AdresseData.Insert writes the new address id on AdresseBien.
                AdresseData.Insert(value.AdresseBien)
            End If
            ' Returns the address id, not a row count. Insert ignores it and relies on the value
            ' left on AdresseBien.
            Return value.AdresseBien.IdAdresse
        Catch ex As MySqlException
            Throw New Exception("Error request inserting to Database: " + ex.Message)
        Finally
            ' This method never assigns conn, yet its Finally hands the thread's conn to
            ' FermeConnection. That is whichever connection an earlier call on this thread last
            ' stored there.
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Inserts the `bien_immo` row for a property whose item, tariff and address rows already
    ''' exist. Its result is the row count from ExecuteNonQuery, which Insert does not use.
    ''' </summary>
    Private Shared Function InsertDetail(ByVal value As BienImmobilier) As Integer
        ' The VALUES list names no columns, so its placeholders are matched to the table's columns
        ' by position. Their order and number must equal the column order of `bien_immo`, and a
        ' column added to the table needs a placeholder at the same position. The table name is
        ' written literally rather than taken from m_NomTable1.
        Sql = "INSERT INTO `bien_immo` VALUES (@ID_KEY,@ID_ITEM,@TYPE_BIEN,@ID_TARIF_BASE,@ID_ADRESSE_BIEN, @REMARQUE,@EMPLACEMENT,@SURFACE,@CAPACITE_MAX,@NB_PIECE,@NB_CUISINE,@NB_CHAMBRE,@NB_SALLE_BAIN,@NB_LIT_1P,@NB_LIT_2P, @NB_LIT_BEBE,@CAVE,@BALCON,@ASCENSEUR,@INTERPHONE,@JARDIN,@PARKING,@TERRASSE,@CHEMINEE, @ACCES_HANDICAP,@ANIMAUX_ACCEPTE,@EQUIP_BEBE,@BIEN_MEUBLER,@JARDIN_CLOS,@PARKING_FERMER,@SALLE_MANGER, @CUISINE_EQUIPEE,@GARDIEN,@MAITRE_NAGEUR,@FEMME_MENAGE,@NETTOYAGE_FIN_SEJOUR,@FOURNITURE_DRAP, @FOURNITURE_LINGE,@FOURNITURE_VAISSELLE,@EAU_POTABLE,@ELECTRICITE,@CHAUFFAGE,@CLIMATISATION,@WIFI, @INTERNET,@SANITAIRE,@DOUCHE,@BAIGNOIRE,@WC,@WC_SEPARER,@PISCINE,@PISCINE_CHAUFFEE,@PISCINE_COUVERTE, @TOBOGGAN_AQUA,@SAUNA_JACUZZI,@JEU_ADULTE,@JEU_ENFANT,@MINI_GOLF,@FRIGO,@LAVE_VAISSELLE,@LAVE_LINGE, @MICRO_ONDE,@SALON_JARDIN,@BARBECUE,@ORDINATEUR,@PROXY_MER,@PROXY_MONTAGNE,@PROXY_LAC,@PROXY_RIVIERE, @PROXY_CAMPAGNE,@PROXY_FORET,@PROXY_EQUITATION,@PROXY_VELO,@PROXY_RANDONNEE,@PROXY_TENNIS,@PROXY_BAIGNADE, @PROXY_PLONGEE,@PROXY_SPORT_AERIEN,@PROXY_SPORT_NAUTIQUE,@PROXY_SKI_FOND,@PROXY_SKI_PISTE,@PROXY_ESCALADE, @PROXY_PECHE,@PROXY_COMMERCE,@PROXY_GARE,@PROXY_AEROPORT,@PROXY_METRO,@PROXY_DISCOTHEQUE,@PROXY_PISCINE,@PROXY_RESTAURANT, @PROXY_THALASSO,@PROXY_CASINO,@PROXY_FERME,@KM_MER,@KM_MONTAGNE,@KM_LAC,@KM_RIVIERE, @KM_CAMPAGNE,@KM_FORET,@KM_EQUITATION,@KM_VELO,@KM_RANDONNEE,@KM_TENNIS,@KM_BAIGNADE, @KM_PLONGEE,@KM_SPORT_AERIEN,@KM_SPORT_NAUTIQUE,@KM_SKI_FOND,@KM_SKI_PISTE,@KM_ESCALADE, @KM_PECHE,@KM_COMMERCE,@KM_GARE,@KM_AEROPORT,@KM_METRO,@KM_DISCOTHEQUE,@KM_PISCINE,@KM_RESTAURANT, @KM_THALASSO,@KM_CASINO,@KM_FERME,@PROXY_COMPLEMENT,@PROXY_EVT_CONNU, @TARIF_REPAS_MATIN,@TARIF_REPAS_MIDI,@TARIF_REPAS_SOIR,@TARIF_HONORAIRE_AGENCE,@TARIF_NETTOYAGE,@TARIF_ASSURANCE, @TARIF_TAXE_SEJOUR,@TARIF_ADULT_SUPP,@TARIF_ENFANT_SUPP,@TARIF_DRAP,@TARIF_LINGE,@TARIF_VAISSELLE,@TARIF_ANIMAL, @TARIF_FEMME_MENAGE,@TARIF_INTERNET,@TARIF_CHAUFFAGE,@TARIF_ELEC,@TARIF_ORDI,@TARIF_GAZ,@TARIF_EAU,@TARIF_WIFI, @CHEMIN_PHOTO)"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' @ID_KEY is bound to Nothing rather than to value.IdKey, so the object's IdKey is not
            ' written by this insert.
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            ' ParameterDirection.Input is already the default for a new ADO.NET parameter. Each of
            ' these assignments restates that default, and a parameter added without one behaves
            ' the same way.
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            ' Insert set IdItem from ItemData.Insert just before this call, which ties the new row
            ' to the new `item` row.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_BIEN", value.IdTypeBienImmo)
            cmd.Parameters("@TYPE_BIEN").Direction = ParameterDirection.Input
            ' Both link ids were written by the tariff and address inserts run in Insert.
            ' InsertDetail stores them as they are, without checking them.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.TarifBaseItem.IdTarifsBaseItem)
            cmd.Parameters("@ID_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ADRESSE_BIEN", value.AdresseBien.IdAdresse)
            cmd.Parameters("@ID_ADRESSE_BIEN").Direction = ParameterDirection.Input
            ' Parameters bind to the @ placeholders by name, so each name here must match the text
            ' in Sql exactly. AddWithValue takes the parameter's type from the .NET value passed
            ' in.
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EMPLACEMENT", value.Emplacement)
            cmd.Parameters("@EMPLACEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SURFACE", value.Surface)
            cmd.Parameters("@SURFACE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_MAX", value.CapaciteMax)
            cmd.Parameters("@CAPACITE_MAX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_PIECE", value.NbPiece)
            cmd.Parameters("@NB_PIECE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_CUISINE", value.NbCuisine)
            cmd.Parameters("@NB_CUISINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_CHAMBRE", value.NbChambre)
            cmd.Parameters("@NB_CHAMBRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_SALLE_BAIN", value.NbSalleBain)
            cmd.Parameters("@NB_SALLE_BAIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_1P", value.NbLit1P)
            cmd.Parameters("@NB_LIT_1P").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_2P", value.NbLit2P)
            cmd.Parameters("@NB_LIT_2P").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_BEBE", value.NbLitBebe)
            cmd.Parameters("@NB_LIT_BEBE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAVE", value.CaveOK)
            cmd.Parameters("@CAVE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BALCON", value.BalconOK)
            cmd.Parameters("@BALCON").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ASCENSEUR", value.AscenseurOK)
            cmd.Parameters("@ASCENSEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INTERPHONE", value.InterphoneOK)
            cmd.Parameters("@INTERPHONE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JARDIN", value.JardinOK)
            cmd.Parameters("@JARDIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PARKING", value.ParkingOK)
            cmd.Parameters("@PARKING").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TERRASSE", value.TerrasseOK)
            cmd.Parameters("@TERRASSE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHEMINEE", value.ChemineeOK)
            cmd.Parameters("@CHEMINEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ACCES_HANDICAP", value.AccesHandicapOK)
            cmd.Parameters("@ACCES_HANDICAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANIMAUX_ACCEPTE", value.AnimauxAccepterOK)
            cmd.Parameters("@ANIMAUX_ACCEPTE").Direction = ParameterDirection.Input
            ' This placeholder is named @EQUIP_BEBE to match the INSERT text, while UpdateDetail
            ' uses @EQUIPEMENT_BEBE for the same property. Each name only has to agree with its
            ' own SQL string.
            cmd.Parameters.AddWithValue("@EQUIP_BEBE", value.EquipementBebeOK)
            cmd.Parameters("@EQUIP_BEBE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BIEN_MEUBLER", value.BienMeublerOK)
            cmd.Parameters("@BIEN_MEUBLER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JARDIN_CLOS", value.JardinClosOK)
            cmd.Parameters("@JARDIN_CLOS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PARKING_FERMER", value.ParkingFermerOK)
            cmd.Parameters("@PARKING_FERMER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SALLE_MANGER", value.SalleAMangerOK)
            cmd.Parameters("@SALLE_MANGER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CUISINE_EQUIPEE", value.CuisineEquipeeOK)
            cmd.Parameters("@CUISINE_EQUIPEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@GARDIEN", value.GardienOK)
            cmd.Parameters("@GARDIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAITRE_NAGEUR", value.MaitreNageurOK)
            cmd.Parameters("@MAITRE_NAGEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FEMME_MENAGE", value.FemmeMenageOK)
            cmd.Parameters("@FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NETTOYAGE_FIN_SEJOUR", value.AgenceNettoyageOK)
            cmd.Parameters("@NETTOYAGE_FIN_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_DRAP", value.FournitureDrapOK)
            cmd.Parameters("@FOURNITURE_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_LINGE", value.FournitureLingeOK)
            cmd.Parameters("@FOURNITURE_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_VAISSELLE", value.FournitureVaisselleOK)
            cmd.Parameters("@FOURNITURE_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EAU_POTABLE", value.EauPotableOK)
            cmd.Parameters("@EAU_POTABLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ELECTRICITE", value.ElectriciteOK)
            cmd.Parameters("@ELECTRICITE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHAUFFAGE", value.ChauffageOK)
            cmd.Parameters("@CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLIMATISATION", value.ClimatisationOK)
            cmd.Parameters("@CLIMATISATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WIFI", value.WifiOK)
            cmd.Parameters("@WIFI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INTERNET", value.InternetOK)
            cmd.Parameters("@INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SANITAIRE", value.SanitaireOK)
            cmd.Parameters("@SANITAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DOUCHE", value.DoucheOK)
            cmd.Parameters("@DOUCHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BAIGNOIRE", value.BaignoireOK)
            cmd.Parameters("@BAIGNOIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WC", value.WcOK)
            cmd.Parameters("@WC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WC_SEPARER", value.WcSeparerOK)
            cmd.Parameters("@WC_SEPARER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE", value.PiscineOK)
            cmd.Parameters("@PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE_CHAUFFEE", value.PiscineChauffeeOK)
            cmd.Parameters("@PISCINE_CHAUFFEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE_COUVERTE", value.PiscineCouverteOK)
            cmd.Parameters("@PISCINE_COUVERTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOBOGGAN_AQUA", value.TobogganAquatiqueOK)
            cmd.Parameters("@TOBOGGAN_AQUA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SAUNA_JACUZZI", value.SaunaJacuzziOK)
            cmd.Parameters("@SAUNA_JACUZZI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JEU_ADULTE", value.JeuAdulteOK)
            cmd.Parameters("@JEU_ADULTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JEU_ENFANT", value.JeuEnfantOK)
            cmd.Parameters("@JEU_ENFANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MINI_GOLF", value.MiniGolfOK)
            cmd.Parameters("@MINI_GOLF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FRIGO", value.FrigoOK)
            cmd.Parameters("@FRIGO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LAVE_VAISSELLE", value.LaveVaisselleOK)
            cmd.Parameters("@LAVE_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LAVE_LINGE", value.LaveLingeOK)
            cmd.Parameters("@LAVE_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MICRO_ONDE", value.MicroOndeOK)
            cmd.Parameters("@MICRO_ONDE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SALON_JARDIN", value.SalonJardinOK)
            cmd.Parameters("@SALON_JARDIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BARBECUE", value.BarbecueOK)
            cmd.Parameters("@BARBECUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ORDINATEUR", value.OrdinateurOK)
            cmd.Parameters("@ORDINATEUR").Direction = ParameterDirection.Input
            ' Named parameters can be bound in any order, because only their names are matched.
            ' Position matters only inside the VALUES list itself.
            cmd.Parameters.AddWithValue("@PROXY_MER", value.ProximiteMer)
            cmd.Parameters("@PROXY_MER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_MONTAGNE", value.ProximiteMontagne)
            cmd.Parameters("@PROXY_MONTAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_LAC", value.ProximiteLac)
            cmd.Parameters("@PROXY_LAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RIVIERE", value.ProximiteRiviere)
            cmd.Parameters("@PROXY_RIVIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_CAMPAGNE", value.ProximiteCampagne)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_FORET", value.ProximiteForet)
            cmd.Parameters("@PROXY_FORET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_EQUITATION", value.ProximiteEquitation)
            cmd.Parameters("@PROXY_EQUITATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_VELO", value.ProximiteVelo)
            cmd.Parameters("@PROXY_VELO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RANDONNEE", value.ProximiteRandonnee)
            cmd.Parameters("@PROXY_RANDONNEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_TENNIS", value.ProximiteTennis)
            cmd.Parameters("@PROXY_TENNIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_BAIGNADE", value.ProximiteBaignade)
            cmd.Parameters("@PROXY_BAIGNADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PLONGEE", value.ProximitePlongee)
            cmd.Parameters("@PROXY_PLONGEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SPORT_AERIEN", value.ProximiteSportAerien)
            cmd.Parameters("@PROXY_SPORT_AERIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SPORT_NAUTIQUE", value.ProximiteSportNautique)
            cmd.Parameters("@PROXY_SPORT_NAUTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SKI_FOND", value.ProximiteSkiFond)
            cmd.Parameters("@PROXY_SKI_FOND").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SKI_PISTE", value.ProximiteSkiPiste)
            cmd.Parameters("@PROXY_SKI_PISTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_ESCALADE", value.ProximiteEscalade)
            cmd.Parameters("@PROXY_ESCALADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PECHE", value.ProximitePeche)
            cmd.Parameters("@PROXY_PECHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_COMMERCE", value.ProximiteCommerce)
            cmd.Parameters("@PROXY_COMMERCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_GARE", value.ProximiteGare)
            cmd.Parameters("@PROXY_GARE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_AEROPORT", value.ProximiteAeroport)
            cmd.Parameters("@PROXY_AEROPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_METRO", value.ProximiteMetro)
            cmd.Parameters("@PROXY_METRO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_DISCOTHEQUE", value.ProximiteDiscotheque)
            cmd.Parameters("@PROXY_DISCOTHEQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PISCINE", value.ProximitePiscine)
            cmd.Parameters("@PROXY_PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RESTAURANT", value.ProximiteRestaurant)
            cmd.Parameters("@PROXY_RESTAURANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_THALASSO", value.ProximiteThalasso)
            cmd.Parameters("@PROXY_THALASSO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_CASINO", value.ProximiteCasino)
            cmd.Parameters("@PROXY_CASINO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_FERME", value.ProximiteFerme)
            cmd.Parameters("@PROXY_FERME").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_MER", value.KmProximiteMer)
            cmd.Parameters("@KM_MER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_MONTAGNE", value.KmProximiteMontagne)
            cmd.Parameters("@KM_MONTAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_LAC", value.KmProximiteLac)
            cmd.Parameters("@KM_LAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RIVIERE", value.KmProximiteRiviere)
            cmd.Parameters("@KM_RIVIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_CAMPAGNE", value.KmProximiteCampagne)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_FORET", value.KmProximiteForet)
            cmd.Parameters("@KM_FORET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_EQUITATION", value.KmProximiteEquitation)
            cmd.Parameters("@KM_EQUITATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_VELO", value.KmProximiteVelo)
            cmd.Parameters("@KM_VELO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RANDONNEE", value.KmProximiteRandonnee)
            cmd.Parameters("@KM_RANDONNEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_TENNIS", value.KmProximiteTennis)
            cmd.Parameters("@KM_TENNIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_BAIGNADE", value.KmProximiteBaignade)
            cmd.Parameters("@KM_BAIGNADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PLONGEE", value.KmProximitePlongee)
            cmd.Parameters("@KM_PLONGEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SPORT_AERIEN", value.KmProximiteSportAerien)
            cmd.Parameters("@KM_SPORT_AERIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SPORT_NAUTIQUE", value.KmProximiteSportNautique)
            cmd.Parameters("@KM_SPORT_NAUTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SKI_FOND", value.KmProximiteSkiFond)
            cmd.Parameters("@KM_SKI_FOND").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SKI_PISTE", value.KmProximiteSkiPiste)
            cmd.Parameters("@KM_SKI_PISTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_ESCALADE", value.KmProximiteEscalade)
            cmd.Parameters("@KM_ESCALADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PECHE", value.KmProximitePeche)
            cmd.Parameters("@KM_PECHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_COMMERCE", value.KmProximiteCommerce)
            cmd.Parameters("@KM_COMMERCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_GARE", value.KmProximiteGare)
            cmd.Parameters("@KM_GARE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_AEROPORT", value.KmProximiteAeroport)
            cmd.Parameters("@KM_AEROPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_METRO", value.KmProximiteMetro)
            cmd.Parameters("@KM_METRO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_DISCOTHEQUE", value.KmProximiteDiscotheque)
            cmd.Parameters("@KM_DISCOTHEQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PISCINE", value.KmProximitePiscine)
            cmd.Parameters("@KM_PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RESTAURANT", value.KmProximiteRestaurant)
            cmd.Parameters("@KM_RESTAURANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_THALASSO", value.KmProximiteThalasso)
            cmd.Parameters("@KM_THALASSO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_CASINO", value.KmProximiteCasino)
            cmd.Parameters("@KM_CASINO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_FERME", value.KmProximiteFerme)
            cmd.Parameters("@KM_FERME").Direction = ParameterDirection.Input
            ' The two free-text proximity fields may be Nothing, for example after a load from a
            ' NULL column.
            cmd.Parameters.AddWithValue("@PROXY_COMPLEMENT", value.ProximiteComplement)
            cmd.Parameters("@PROXY_COMPLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_EVT_CONNU", value.ProximiteEventConnu)
            cmd.Parameters("@PROXY_EVT_CONNU").Direction = ParameterDirection.Input
            ' Prices are written as the decimals held on the object. A price that was NULL when
            ' loaded is 0 on the object and is written as 0 here.
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MATIN", value.TarifRepasMatin)
            cmd.Parameters("@TARIF_REPAS_MATIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MIDI", value.TarifRepasMidi)
            cmd.Parameters("@TARIF_REPAS_MIDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_SOIR", value.TarifRepasSoir)
            cmd.Parameters("@TARIF_REPAS_SOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_HONORAIRE_AGENCE", value.TarifHonoraireAgence)
            cmd.Parameters("@TARIF_HONORAIRE_AGENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_NETTOYAGE", value.TarifNettoyageFinSejour)
            cmd.Parameters("@TARIF_NETTOYAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSURANCE", value.PourcentageAssurance)
            cmd.Parameters("@TARIF_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TAXE_SEJOUR", value.TarifTaxeSejour)
            cmd.Parameters("@TARIF_TAXE_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ADULT_SUPP", value.TarifAdultSupp)
            cmd.Parameters("@TARIF_ADULT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ENFANT_SUPP", value.TarifEnfantSupp)
            cmd.Parameters("@TARIF_ENFANT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DRAP", value.TarifFournitureDrap)
            cmd.Parameters("@TARIF_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_LINGE", value.TarifFournitureLinge)
            cmd.Parameters("@TARIF_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VAISSELLE", value.TarifFournitureVaisselle)
            cmd.Parameters("@TARIF_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANIMAL", value.TarifAnimal)
            cmd.Parameters("@TARIF_ANIMAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_FEMME_MENAGE", value.TarifFemmeMenage)
            cmd.Parameters("@TARIF_FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_INTERNET", value.TarifInternet)
            cmd.Parameters("@TARIF_INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_CHAUFFAGE", value.TarifChauffage)
            cmd.Parameters("@TARIF_CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ELEC", value.TarifElec)
            cmd.Parameters("@TARIF_ELEC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ORDI", value.TarifOrdinateur)
            cmd.Parameters("@TARIF_ORDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_GAZ", value.TarifGaz)
            cmd.Parameters("@TARIF_GAZ").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_EAU", value.TarifEau)
            cmd.Parameters("@TARIF_EAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_WIFI", value.TarifWifi)
            cmd.Parameters("@TARIF_WIFI").Direction = ParameterDirection.Input
            ' CHEMIN_PHOTO receives PathImageItem, the same property the loaders fill from
            ' CHEMIN_PHOTO, so the photo path goes back to the column it came from.
            cmd.Parameters.AddWithValue("@CHEMIN_PHOTO", value.PathImageItem)
            cmd.Parameters("@CHEMIN_PHOTO").Direction = ParameterDirection.Input
            ' Returns the row count the INSERT reports, which is 1 when the single row is written.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            ' The wrapped message holds only ex.Message. This plain Exception is the one that
            ' passes unchanged through Insert's MySqlException catch.
            Throw New Exception("Error request inserting Detail Item to Database: " + ex.Message)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''******************************************************
    ''********************* UPDATE *************************
    ''******************************************************
    Public Shared Function Update(ByVal value As BienImmobilier) As Integer
        ' Updates the four parts of an existing property in turn and returns the sum of the row
        ' counts each part reports. When all four report one row, the result is 1 + 1 + 1 + 1 = 4.
        ' A part skipped for lack of an id adds 0, so a property with no tariff id gives 3.
        Dim result As Integer = 0
        Try
            If value IsNot Nothing Then
                Dim item As Item = value
                ' An IdItem of 0 or less runs nothing and returns 0.
                If item IsNot Nothing AndAlso item.IdItem > 0 Then
                    ' The four calls are separate statements in this order: item, address, tariff,
                    ' detail. They use the ids already on the object and never read them again, so
                    ' value needs the ids that the loaders or Insert leave set.
                    Dim resultItem As Integer = ItemData.Update(item)
                    Dim resultAdresse As Integer = UpdateAdresseBien(value)
                    Dim resultTarifBase As Integer = UpdateTarifBase(value)
                    ' UpdateDetail also rewrites ID_TARIF_BASE and ID_ADRESSE_BIEN from the
                    ' object's current tariff and address ids.
                    Dim resultDetail As Integer = UpdateDetail(value)
                    result = resultItem + resultAdresse + resultTarifBase + resultDetail
                End If
            End If
            Return result
        Catch ex As MySqlException
            ' As in Insert, the helpers' own catches have already turned their MySqlExceptions
            ' into plain Exceptions, and those pass through this catch unchanged.
            Throw New Exception("Error request inserting it to Database: " + ex.Message)
        Finally
            ' conn holds the connection from the last helper that set it on this thread, normally
            ' UpdateDetail's.
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Updates the tariff row only when the object has a tariff with a positive id. Otherwise it
    ''' writes nothing and returns 0.
    ''' </summary>
    Public Shared Function UpdateTarifBase(ByVal value As BienImmobilier) As Integer
        If value.TarifBaseItem IsNot Nothing AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then Return TarifBaseItemData.UpdateTarifBase(value.TarifBaseItem)
        Return 0
    End Function
    ''' <summary>
    ''' Updates the address row through AdresseData when IdAdresse is positive and returns that
    ''' call's result, otherwise 0. AdresseBien is used without a Nothing check.
    ''' </summary>
    Public Shared Function UpdateAdresseBien(ByVal value As BienImmobilier) As Integer
        Try
            Dim result As Integer = 0
            ' A non-positive id skips the address entirely rather than inserting one, so Update
            ' never creates a missing address row.
            If value.AdresseBien.IdAdresse > 0 Then result = AdresseData.Update(value.AdresseBien)
            Return result
        Catch ex As MySqlException
            ' Unlike the SELECT methods, this message uses ex.ToString, so the text carries the
            ' exception type and stack trace, not only the message.
            Throw New Exception("Error request update to Database: " + ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites every column of the `bien_immo` row for value.IdItem except ID_KEY and ID_ITEM,
    ''' which stay as they are. Each property is written back as it stands, so a field the object
    ''' holds as Nothing or 0 replaces what was stored.
    ''' </summary>
    Public Shared Function UpdateDetail(ByVal value As BienImmobilier) As Integer
        ' The SET list is built one assignment per line. Every line except the last ends with a
        ' comma, and the last has none so that the WHERE clause follows directly. Adding a column
        ' means adding both a SET line here and a matching parameter below.
        Sql = "UPDATE " & m_NomTable1 & " SET "
        Sql &= "`TYPE_BIEN` = @TYPE_BIEN,"
        Sql &= "`ID_TARIF_BASE` = @ID_TARIF_BASE,"
        Sql &= "`ID_ADRESSE_BIEN` = @ID_ADRESSE_BIEN,"
        Sql &= "`REMARQUE` = @REMARQUE,"
        Sql &= "`EMPLACEMENT` = @EMPLACEMENT,"
        Sql &= "`SURFACE` = @SURFACE,"
        Sql &= "`CAPACITE_MAX` = @CAPACITE_MAX,"
        Sql &= "`NB_PIECE` = @NB_PIECE,"
        Sql &= "`NB_CUISINE` = @NB_CUISINE,"
        Sql &= "`NB_CHAMBRE` = @NB_CHAMBRE,"
        Sql &= "`NB_SALLE_BAIN` = @NB_SALLE_BAIN,"
        Sql &= "`NB_LIT_1P` = @NB_LIT_1P,"
        Sql &= "`NB_LIT_2P` = @NB_LIT_2P,"
        Sql &= "`NB_LIT_BEBE` = @NB_LIT_BEBE,"
        Sql &= "`CAVE` = @CAVE,"
        Sql &= "`BALCON` = @BALCON,"
        Sql &= "`ASCENSEUR` = @ASCENSEUR,"
        Sql &= "`INTERPHONE` = @INTERPHONE,"
        Sql &= "`JARDIN` = @JARDIN,"
        Sql &= "`PARKING` = @PARKING,"
        Sql &= "`TERRASSE` = @TERRASSE,"
        Sql &= "`CHEMINEE` = @CHEMINEE,"
        Sql &= "`ACCES_HANDICAP` = @ACCES_HANDICAP,"
        Sql &= "`ANIMAUX_ACCEPTE` = @ANIMAUX_ACCEPTE,"
        Sql &= "`EQUIPEMENT_BEBE` = @EQUIPEMENT_BEBE,"
        Sql &= "`BIEN_MEUBLER` = @BIEN_MEUBLER,"
        Sql &= "`JARDIN_CLOS` = @JARDIN_CLOS,"
        Sql &= "`PARKING_FERMER` = @PARKING_FERMER,"
        Sql &= "`SALLE_MANGER` = @SALLE_MANGER,"
        Sql &= "`CUISINE_EQUIPEE` = @CUISINE_EQUIPEE,"
        Sql &= "`GARDIEN` = @GARDIEN,"
        Sql &= "`MAITRE_NAGEUR` = @MAITRE_NAGEUR,"
        Sql &= "`FEMME_MENAGE` = @FEMME_MENAGE,"
        Sql &= "`NETTOYAGE_FIN_SEJOUR` = @NETTOYAGE_FIN_SEJOUR,"
        Sql &= "`FOURNITURE_DRAP` = @FOURNITURE_DRAP,"
        Sql &= "`FOURNITURE_LINGE` = @FOURNITURE_LINGE,"
        Sql &= "`FOURNITURE_VAISSELLE` = @FOURNITURE_VAISSELLE,"
        Sql &= "`EAU_POTABLE` = @EAU_POTABLE,"
        Sql &= "`ELECTRICITE` = @ELECTRICITE,"
        Sql &= "`CHAUFFAGE` = @CHAUFFAGE,"
        Sql &= "`CLIMATISATION` = @CLIMATISATION,"
        Sql &= "`WIFI` = @WIFI,"
        Sql &= "`INTERNET` = @INTERNET,"
        Sql &= "`SANITAIRE` = @SANITAIRE,"
        Sql &= "`DOUCHE` = @DOUCHE,"
        Sql &= "`BAIGNOIRE` = @BAIGNOIRE,"
        Sql &= "`WC` = @WC,"
        Sql &= "`WC_SEPARER` = @WC_SEPARER,"
        Sql &= "`PISCINE` = @PISCINE,"
        Sql &= "`PISCINE_CHAUFFEE` = @PISCINE_CHAUFFEE,"
        Sql &= "`PISCINE_COUVERTE` = @PISCINE_COUVERTE,"
        Sql &= "`TOBOGGAN_AQUA` = @TOBOGGAN_AQUA,"
        Sql &= "`SAUNA_JACUZZI` = @SAUNA_JACUZZI,"
        Sql &= "`JEU_ADULTE` = @JEU_ADULTE,"
        Sql &= "`JEU_ENFANT` = @JEU_ENFANT,"
        Sql &= "`MINI_GOLF` = @MINI_GOLF,"
        Sql &= "`FRIGO` = @FRIGO,"
        Sql &= "`LAVE_VAISSELLE` = @LAVE_VAISSELLE,"
        Sql &= "`LAVE_LINGE` = @LAVE_LINGE,"
        Sql &= "`MICRO_ONDE` = @MICRO_ONDE,"
        Sql &= "`SALON_JARDIN` = @SALON_JARDIN,"
        Sql &= "`BARBECUE` = @BARBECUE,"
        Sql &= "`ORDINATEUR` = @ORDINATEUR,"
        Sql &= "`PROXY_MER` = @PROXY_MER,"
        Sql &= "`PROXY_MONTAGNE` = @PROXY_MONTAGNE,"
        Sql &= "`PROXY_LAC` = @PROXY_LAC,"
        Sql &= "`PROXY_RIVIERE` = @PROXY_RIVIERE,"
        Sql &= "`PROXY_CAMPAGNE` = @PROXY_CAMPAGNE,"
        Sql &= "`PROXY_FORET` = @PROXY_FORET,"
        Sql &= "`PROXY_EQUITATION` = @PROXY_EQUITATION,"
        Sql &= "`PROXY_VELO` = @PROXY_VELO,"
        Sql &= "`PROXY_RANDONNEE` = @PROXY_RANDONNEE,"
        Sql &= "`PROXY_TENNIS` = @PROXY_TENNIS,"
        Sql &= "`PROXY_BAIGNADE` = @PROXY_BAIGNADE,"
        Sql &= "`PROXY_PLONGEE` = @PROXY_PLONGEE,"
        Sql &= "`PROXY_SPORT_AERIEN` = @PROXY_SPORT_AERIEN,"
        Sql &= "`PROXY_SPORT_NAUTIQUE` = @PROXY_SPORT_NAUTIQUE,"
        Sql &= "`PROXY_SKI_FOND` = @PROXY_SKI_FOND,"
        Sql &= "`PROXY_SKI_PISTE` = @PROXY_SKI_PISTE,"
        Sql &= "`PROXY_ESCALADE` = @PROXY_ESCALADE,"
        Sql &= "`PROXY_PECHE` = @PROXY_PECHE,"
        Sql &= "`PROXY_COMMERCE` = @PROXY_COMMERCE,"
        Sql &= "`PROXY_GARE` = @PROXY_GARE,"
        Sql &= "`PROXY_AEROPORT` = @PROXY_AEROPORT,"
        Sql &= "`PROXY_METRO` = @PROXY_METRO,"
        Sql &= "`PROXY_DISCOTHEQUE` = @PROXY_DISCOTHEQUE,"
        Sql &= "`PROXY_PISCINE` = @PROXY_PISCINE,"
        Sql &= "`PROXY_RESTAURANT` = @PROXY_RESTAURANT,"
        Sql &= "`PROXY_THALASSO` = @PROXY_THALASSO,"
        Sql &= "`PROXY_CASINO` = @PROXY_CASINO,"
        Sql &= "`PROXY_FERME` = @PROXY_FERME,"
        Sql &= "`KM_MER` = @KM_MER,"
        Sql &= "`KM_MONTAGNE` = @KM_MONTAGNE,"
        Sql &= "`KM_LAC` = @KM_LAC,"
        Sql &= "`KM_RIVIERE` = @KM_RIVIERE,"
        Sql &= "`KM_CAMPAGNE` = @KM_CAMPAGNE,"
        Sql &= "`KM_FORET` = @KM_FORET,"
        Sql &= "`KM_EQUITATION` = @KM_EQUITATION,"
        Sql &= "`KM_VELO` = @KM_VELO,"
        Sql &= "`KM_RANDONNEE` = @KM_RANDONNEE,"
        Sql &= "`KM_TENNIS` = @KM_TENNIS,"
        Sql &= "`KM_BAIGNADE` = @KM_BAIGNADE,"
        Sql &= "`KM_PLONGEE` = @KM_PLONGEE,"
        Sql &= "`KM_SPORT_AERIEN` = @KM_SPORT_AERIEN,"
        Sql &= "`KM_SPORT_NAUTIQUE` = @KM_SPORT_NAUTIQUE,"
        Sql &= "`KM_SKI_FOND` = @KM_SKI_FOND,"
        Sql &= "`KM_SKI_PISTE` = @KM_SKI_PISTE,"
        Sql &= "`KM_ESCALADE` = @KM_ESCALADE,"
        Sql &= "`KM_PECHE` = @KM_PECHE,"
        Sql &= "`KM_COMMERCE` = @KM_COMMERCE,"
        Sql &= "`KM_GARE` = @KM_GARE,"
        Sql &= "`KM_AEROPORT` = @KM_AEROPORT,"
        Sql &= "`KM_METRO` = @KM_METRO,"
        Sql &= "`KM_DISCOTHEQUE` = @KM_DISCOTHEQUE,"
        Sql &= "`KM_PISCINE` = @KM_PISCINE,"
        Sql &= "`KM_RESTAURANT` = @KM_RESTAURANT,"
        Sql &= "`KM_THALASSO` = @KM_THALASSO,"
        Sql &= "`KM_CASINO` = @KM_CASINO,"
        Sql &= "`KM_FERME` = @KM_FERME,"
        Sql &= "`PROXY_COMPLEMENT` = @PROXY_COMPLEMENT,"
        Sql &= "`PROXY_EVT_CONNU` = @PROXY_EVT_CONNU,"
        Sql &= "`TARIF_REPAS_MATIN` = @TARIF_REPAS_MATIN,"
        Sql &= "`TARIF_REPAS_MIDI` = @TARIF_REPAS_MIDI,"
        Sql &= "`TARIF_REPAS_SOIR` = @TARIF_REPAS_SOIR,"
        Sql &= "`TARIF_HONORAIRE_AGENCE` = @TARIF_HONORAIRE_AGENCE,"
        Sql &= "`TARIF_NETTOYAGE` = @TARIF_NETTOYAGE,"
        Sql &= "`TARIF_ASSURANCE` = @TARIF_ASSURANCE,"
        Sql &= "`TARIF_TAXE_SEJOUR` = @TARIF_TAXE_SEJOUR,"
        Sql &= "`TARIF_ADULT_SUPP` = @TARIF_ADULT_SUPP,"
        Sql &= "`TARIF_ENFANT_SUPP` = @TARIF_ENFANT_SUPP,"
        Sql &= "`TARIF_DRAP` = @TARIF_DRAP,"
        Sql &= "`TARIF_LINGE` = @TARIF_LINGE,"
        Sql &= "`TARIF_VAISSELLE` = @TARIF_VAISSELLE,"
        Sql &= "`TARIF_ANIMAL` = @TARIF_ANIMAL,"
        Sql &= "`TARIF_FEMME_MENAGE` = @TARIF_FEMME_MENAGE,"
        Sql &= "`TARIF_FEMME_MENAGE` = @TARIF_FEMME_MENAGE,"
        Sql &= "`TARIF_INTERNET` = @TARIF_INTERNET,"
        Sql &= "`TARIF_CHAUFFAGE` = @TARIF_CHAUFFAGE,"
        Sql &= "`TARIF_ELEC` = @TARIF_ELEC,"
        Sql &= "`TARIF_ORDI` = @TARIF_ORDI,"
        Sql &= "`TARIF_GAZ` = @TARIF_GAZ,"
        Sql &= "`TARIF_EAU` = @TARIF_EAU,"
        Sql &= "`TARIF_WIFI` = @TARIF_WIFI,"
        Sql &= "`CHEMIN_PHOTO` = @CHEMIN_PHOTO "
        ' The row is found by ID_ITEM alone. If several `bien_immo` rows share that id, all of
        ' them receive the same values.
        Sql &= " WHERE `ID_ITEM` = @ID_ITEM"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_KEY", Nothing)
            cmd.Parameters("@ID_KEY").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TYPE_BIEN", value.IdTypeBienImmo)
            cmd.Parameters("@TYPE_BIEN").Direction = ParameterDirection.Input
            ' ID_TARIF_BASE and ID_ADRESSE_BIEN come from the object. After a load, IdAdresse
            ' holds the joined `adresse` row's ID_ADRESSE, so that value is written to
            ' ID_ADRESSE_BIEN here.
            cmd.Parameters.AddWithValue("@ID_TARIF_BASE", value.TarifBaseItem.IdTarifsBaseItem)
            cmd.Parameters("@ID_TARIF_BASE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_ADRESSE_BIEN", value.AdresseBien.IdAdresse)
            cmd.Parameters("@ID_ADRESSE_BIEN").Direction = ParameterDirection.Input
            ' Remarque is the detail note. The address note lives on AdresseBien and is saved
            ' through UpdateAdresseBien, not here.
            cmd.Parameters.AddWithValue("@REMARQUE", value.Remarque)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EMPLACEMENT", value.Emplacement)
            cmd.Parameters("@EMPLACEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SURFACE", value.Surface)
            cmd.Parameters("@SURFACE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAPACITE_MAX", value.CapaciteMax)
            cmd.Parameters("@CAPACITE_MAX").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_PIECE", value.NbPiece)
            cmd.Parameters("@NB_PIECE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_CUISINE", value.NbCuisine)
            cmd.Parameters("@NB_CUISINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_CHAMBRE", value.NbChambre)
            cmd.Parameters("@NB_CHAMBRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_SALLE_BAIN", value.NbSalleBain)
            cmd.Parameters("@NB_SALLE_BAIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_1P", value.NbLit1P)
            cmd.Parameters("@NB_LIT_1P").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_2P", value.NbLit2P)
            cmd.Parameters("@NB_LIT_2P").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NB_LIT_BEBE", value.NbLitBebe)
            cmd.Parameters("@NB_LIT_BEBE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CAVE", value.CaveOK)
            cmd.Parameters("@CAVE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BALCON", value.BalconOK)
            cmd.Parameters("@BALCON").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ASCENSEUR", value.AscenseurOK)
            cmd.Parameters("@ASCENSEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INTERPHONE", value.InterphoneOK)
            cmd.Parameters("@INTERPHONE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JARDIN", value.JardinOK)
            cmd.Parameters("@JARDIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PARKING", value.ParkingOK)
            cmd.Parameters("@PARKING").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TERRASSE", value.TerrasseOK)
            cmd.Parameters("@TERRASSE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHEMINEE", value.ChemineeOK)
            cmd.Parameters("@CHEMINEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ACCES_HANDICAP", value.AccesHandicapOK)
            cmd.Parameters("@ACCES_HANDICAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ANIMAUX_ACCEPTE", value.AnimauxAccepterOK)
            cmd.Parameters("@ANIMAUX_ACCEPTE").Direction = ParameterDirection.Input
            ' The placeholder here is @EQUIPEMENT_BEBE, matching the SET clause above. The INSERT
            ' uses @EQUIP_BEBE for the same column.
            cmd.Parameters.AddWithValue("@EQUIPEMENT_BEBE", value.EquipementBebeOK)
            cmd.Parameters("@EQUIPEMENT_BEBE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BIEN_MEUBLER", value.BienMeublerOK)
            cmd.Parameters("@BIEN_MEUBLER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JARDIN_CLOS", value.JardinClosOK)
            cmd.Parameters("@JARDIN_CLOS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PARKING_FERMER", value.ParkingFermerOK)
            cmd.Parameters("@PARKING_FERMER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SALLE_MANGER", value.SalleAMangerOK)
            cmd.Parameters("@SALLE_MANGER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CUISINE_EQUIPEE", value.CuisineEquipeeOK)
            cmd.Parameters("@CUISINE_EQUIPEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@GARDIEN", value.GardienOK)
            cmd.Parameters("@GARDIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MAITRE_NAGEUR", value.MaitreNageurOK)
            cmd.Parameters("@MAITRE_NAGEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FEMME_MENAGE", value.FemmeMenageOK)
            cmd.Parameters("@FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NETTOYAGE_FIN_SEJOUR", value.AgenceNettoyageOK)
            cmd.Parameters("@NETTOYAGE_FIN_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_DRAP", value.FournitureDrapOK)
            cmd.Parameters("@FOURNITURE_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_LINGE", value.FournitureLingeOK)
            cmd.Parameters("@FOURNITURE_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FOURNITURE_VAISSELLE", value.FournitureVaisselleOK)
            cmd.Parameters("@FOURNITURE_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EAU_POTABLE", value.EauPotableOK)
            cmd.Parameters("@EAU_POTABLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ELECTRICITE", value.ElectriciteOK)
            cmd.Parameters("@ELECTRICITE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CHAUFFAGE", value.ChauffageOK)
            cmd.Parameters("@CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLIMATISATION", value.ClimatisationOK)
            cmd.Parameters("@CLIMATISATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WIFI", value.WifiOK)
            cmd.Parameters("@WIFI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@INTERNET", value.InternetOK)
            cmd.Parameters("@INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SANITAIRE", value.SanitaireOK)
            cmd.Parameters("@SANITAIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@DOUCHE", value.DoucheOK)
            cmd.Parameters("@DOUCHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BAIGNOIRE", value.BaignoireOK)
            cmd.Parameters("@BAIGNOIRE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WC", value.WcOK)
            cmd.Parameters("@WC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@WC_SEPARER", value.WcSeparerOK)
            cmd.Parameters("@WC_SEPARER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE", value.PiscineOK)
            cmd.Parameters("@PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE_CHAUFFEE", value.PiscineChauffeeOK)
            cmd.Parameters("@PISCINE_CHAUFFEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PISCINE_COUVERTE", value.PiscineCouverteOK)
            cmd.Parameters("@PISCINE_COUVERTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TOBOGGAN_AQUA", value.TobogganAquatiqueOK)
            cmd.Parameters("@TOBOGGAN_AQUA").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SAUNA_JACUZZI", value.SaunaJacuzziOK)
            cmd.Parameters("@SAUNA_JACUZZI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JEU_ADULTE", value.JeuAdulteOK)
            cmd.Parameters("@JEU_ADULTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@JEU_ENFANT", value.JeuEnfantOK)
            cmd.Parameters("@JEU_ENFANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MINI_GOLF", value.MiniGolfOK)
            cmd.Parameters("@MINI_GOLF").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@FRIGO", value.FrigoOK)
            cmd.Parameters("@FRIGO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LAVE_VAISSELLE", value.LaveVaisselleOK)
            cmd.Parameters("@LAVE_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LAVE_LINGE", value.LaveLingeOK)
            cmd.Parameters("@LAVE_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@MICRO_ONDE", value.MicroOndeOK)
            cmd.Parameters("@MICRO_ONDE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@SALON_JARDIN", value.SalonJardinOK)
            cmd.Parameters("@SALON_JARDIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@BARBECUE", value.BarbecueOK)
            cmd.Parameters("@BARBECUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ORDINATEUR", value.OrdinateurOK)
            cmd.Parameters("@ORDINATEUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_MER", value.ProximiteMer)
            cmd.Parameters("@PROXY_MER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_MONTAGNE", value.ProximiteMontagne)
            cmd.Parameters("@PROXY_MONTAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_LAC", value.ProximiteLac)
            cmd.Parameters("@PROXY_LAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RIVIERE", value.ProximiteRiviere)
            cmd.Parameters("@PROXY_RIVIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_CAMPAGNE", value.ProximiteCampagne)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_FORET", value.ProximiteForet)
            cmd.Parameters("@PROXY_FORET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_EQUITATION", value.ProximiteEquitation)
            cmd.Parameters("@PROXY_EQUITATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_VELO", value.ProximiteVelo)
            cmd.Parameters("@PROXY_VELO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RANDONNEE", value.ProximiteRandonnee)
            cmd.Parameters("@PROXY_RANDONNEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_TENNIS", value.ProximiteTennis)
            cmd.Parameters("@PROXY_TENNIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_BAIGNADE", value.ProximiteBaignade)
            cmd.Parameters("@PROXY_BAIGNADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PLONGEE", value.ProximitePlongee)
            cmd.Parameters("@PROXY_PLONGEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SPORT_AERIEN", value.ProximiteSportAerien)
            cmd.Parameters("@PROXY_SPORT_AERIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SPORT_NAUTIQUE", value.ProximiteSportNautique)
            cmd.Parameters("@PROXY_SPORT_NAUTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SKI_FOND", value.ProximiteSkiFond)
            cmd.Parameters("@PROXY_SKI_FOND").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_SKI_PISTE", value.ProximiteSkiPiste)
            cmd.Parameters("@PROXY_SKI_PISTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_ESCALADE", value.ProximiteEscalade)
            cmd.Parameters("@PROXY_ESCALADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PECHE", value.ProximitePeche)
            cmd.Parameters("@PROXY_PECHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_COMMERCE", value.ProximiteCommerce)
            cmd.Parameters("@PROXY_COMMERCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_GARE", value.ProximiteGare)
            cmd.Parameters("@PROXY_GARE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_AEROPORT", value.ProximiteAeroport)
            cmd.Parameters("@PROXY_AEROPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_METRO", value.ProximiteMetro)
            cmd.Parameters("@PROXY_METRO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_DISCOTHEQUE", value.ProximiteDiscotheque)
            cmd.Parameters("@PROXY_DISCOTHEQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_PISCINE", value.ProximitePiscine)
            cmd.Parameters("@PROXY_PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_RESTAURANT", value.ProximiteRestaurant)
            cmd.Parameters("@PROXY_RESTAURANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_THALASSO", value.ProximiteThalasso)
            cmd.Parameters("@PROXY_THALASSO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_CASINO", value.ProximiteCasino)
            cmd.Parameters("@PROXY_CASINO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_FERME", value.ProximiteFerme)
            cmd.Parameters("@PROXY_FERME").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_MER", value.KmProximiteMer)
            cmd.Parameters("@KM_MER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_MONTAGNE", value.KmProximiteMontagne)
            cmd.Parameters("@KM_MONTAGNE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_LAC", value.KmProximiteLac)
            cmd.Parameters("@KM_LAC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RIVIERE", value.KmProximiteRiviere)
            cmd.Parameters("@KM_RIVIERE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_CAMPAGNE", value.KmProximiteCampagne)
            cmd.Parameters("@REMARQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_FORET", value.KmProximiteForet)
            cmd.Parameters("@KM_FORET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_EQUITATION", value.KmProximiteEquitation)
            cmd.Parameters("@KM_EQUITATION").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_VELO", value.KmProximiteVelo)
            cmd.Parameters("@KM_VELO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RANDONNEE", value.KmProximiteRandonnee)
            cmd.Parameters("@KM_RANDONNEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_TENNIS", value.KmProximiteTennis)
            cmd.Parameters("@KM_TENNIS").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_BAIGNADE", value.KmProximiteBaignade)
            cmd.Parameters("@KM_BAIGNADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PLONGEE", value.KmProximitePlongee)
            cmd.Parameters("@KM_PLONGEE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SPORT_AERIEN", value.KmProximiteSportAerien)
            cmd.Parameters("@KM_SPORT_AERIEN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SPORT_NAUTIQUE", value.KmProximiteSportNautique)
            cmd.Parameters("@KM_SPORT_NAUTIQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SKI_FOND", value.KmProximiteSkiFond)
            cmd.Parameters("@KM_SKI_FOND").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_SKI_PISTE", value.KmProximiteSkiPiste)
            cmd.Parameters("@KM_SKI_PISTE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_ESCALADE", value.KmProximiteEscalade)
            cmd.Parameters("@KM_ESCALADE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PECHE", value.KmProximitePeche)
            cmd.Parameters("@KM_PECHE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_COMMERCE", value.KmProximiteCommerce)
            cmd.Parameters("@KM_COMMERCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_GARE", value.KmProximiteGare)
            cmd.Parameters("@KM_GARE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_AEROPORT", value.KmProximiteAeroport)
            cmd.Parameters("@KM_AEROPORT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_METRO", value.KmProximiteMetro)
            cmd.Parameters("@KM_METRO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_DISCOTHEQUE", value.KmProximiteDiscotheque)
            cmd.Parameters("@KM_DISCOTHEQUE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_PISCINE", value.KmProximitePiscine)
            cmd.Parameters("@KM_PISCINE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_RESTAURANT", value.KmProximiteRestaurant)
            cmd.Parameters("@KM_RESTAURANT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_THALASSO", value.KmProximiteThalasso)
            cmd.Parameters("@KM_THALASSO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_CASINO", value.KmProximiteCasino)
            cmd.Parameters("@KM_CASINO").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@KM_FERME", value.KmProximiteFerme)
            cmd.Parameters("@KM_FERME").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_COMPLEMENT", value.ProximiteComplement)
            cmd.Parameters("@PROXY_COMPLEMENT").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PROXY_EVT_CONNU", value.ProximiteEventConnu)
            cmd.Parameters("@PROXY_EVT_CONNU").Direction = ParameterDirection.Input
            ' A price loaded as 0 from a NULL column is written back as 0, so after a
            ' load-and-update cycle that column holds 0 rather than NULL.
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MATIN", value.TarifRepasMatin)
            cmd.Parameters("@TARIF_REPAS_MATIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_MIDI", value.TarifRepasMidi)
            cmd.Parameters("@TARIF_REPAS_MIDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_REPAS_SOIR", value.TarifRepasSoir)
            cmd.Parameters("@TARIF_REPAS_SOIR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_HONORAIRE_AGENCE", value.TarifHonoraireAgence)
            cmd.Parameters("@TARIF_HONORAIRE_AGENCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_NETTOYAGE", value.TarifNettoyageFinSejour)
            cmd.Parameters("@TARIF_NETTOYAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ASSURANCE", value.PourcentageAssurance)
            cmd.Parameters("@TARIF_ASSURANCE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_TAXE_SEJOUR", value.TarifTaxeSejour)
            cmd.Parameters("@TARIF_TAXE_SEJOUR").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ADULT_SUPP", value.TarifAdultSupp)
            cmd.Parameters("@TARIF_ADULT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ENFANT_SUPP", value.TarifEnfantSupp)
            cmd.Parameters("@TARIF_ENFANT_SUPP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_DRAP", value.TarifFournitureDrap)
            cmd.Parameters("@TARIF_DRAP").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_LINGE", value.TarifFournitureLinge)
            cmd.Parameters("@TARIF_LINGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_VAISSELLE", value.TarifFournitureVaisselle)
            cmd.Parameters("@TARIF_VAISSELLE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ANIMAL", value.TarifAnimal)
            cmd.Parameters("@TARIF_ANIMAL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_FEMME_MENAGE", value.TarifFemmeMenage)
            cmd.Parameters("@TARIF_FEMME_MENAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_INTERNET", value.TarifInternet)
            cmd.Parameters("@TARIF_INTERNET").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_CHAUFFAGE", value.TarifChauffage)
            cmd.Parameters("@TARIF_CHAUFFAGE").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ELEC", value.TarifElec)
            cmd.Parameters("@TARIF_ELEC").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_ORDI", value.TarifOrdinateur)
            cmd.Parameters("@TARIF_ORDI").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_GAZ", value.TarifGaz)
            cmd.Parameters("@TARIF_GAZ").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_EAU", value.TarifEau)
            cmd.Parameters("@TARIF_EAU").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@TARIF_WIFI", value.TarifWifi)
            cmd.Parameters("@TARIF_WIFI").Direction = ParameterDirection.Input
            ' PathImageItem was loaded from CHEMIN_PHOTO, so an unchanged object writes the same
            ' path back.
            cmd.Parameters.AddWithValue("@CHEMIN_PHOTO", value.PathImageItem)
            cmd.Parameters("@CHEMIN_PHOTO").Direction = ParameterDirection.Input
            ' Returns the ExecuteNonQuery row count, which Update adds into its total.
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request update to Database: " + ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

    ''******************************************************
    ''********************* DELETE *************************
    ''******************************************************
    Public Shared Function Delete(ByVal value As BienImmobilier) As Integer
        ' Removes the four parts of a property in this order: item, address, tariff, detail. It
        ' returns the sum of their row counts. Each part is a separate call, so an exception in a
        ' later part stops the rest, and the deletions already made stay done.
        Try
            Dim result As Integer = 0
            If value IsNot Nothing Then
                Dim item As Item = value
                ' The same positive-id test as Update: with an IdItem of 0 or less nothing is
                ' deleted and 0 is returned.
                If item IsNot Nothing AndAlso item.IdItem > 0 Then
                    Dim resultItem As Integer = ItemData.Delete(item)
                    ' The address and tariff rows are found by the ids on the object, not by
                    ' ID_ITEM. If the object's AdresseBien or TarifBaseItem id is 0, that row
                    ' stays in the database while the item and detail rows are removed.
                    Dim resultAdresse As Integer = DeleteAdresse(value)
                    Dim resultTarifBase As Integer = DeleteTarifBase(value)
                    Dim resultDetail As Integer = DeleteDetail(value)
                    ' For example, item 1, address 1, tariff 0 (no tariff id) and detail 1 give a
                    ' result of 3.
                    result = resultItem + resultAdresse + resultTarifBase + resultDetail
                End If
            End If
            Return result
        Catch ex As MySqlException
            Throw New Exception("Error request inserting it to Database: " + ex.Message)
        Finally
            ' As in Insert and Update, this hands FermeConnection whichever connection the last
            ' helper on this thread stored, normally DeleteDetail's.
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the address row when IdAdresse is positive. After a load, this is the id of the
    ''' `adresse` row joined by ID_ITEM.
    ''' </summary>
    Public Shared Function DeleteAdresse(ByVal value As BienImmobilier) As Integer
        Try
            Dim result As Integer = 0
            If value.AdresseBien.IdAdresse > 0 Then result = AdresseData.Delete(value.AdresseBien)
            Return result
        Catch ex As MySqlException
            Throw New Exception("Error request delete adresse bien immo to Database: " + ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the tariff row only when a tariff object with a positive id is present; otherwise it
    ''' returns 0.
    ''' </summary>
    Public Shared Function DeleteTarifBase(ByVal value As BienImmobilier) As Integer
        If value.TarifBaseItem IsNot Nothing AndAlso value.TarifBaseItem.IdTarifsBaseItem > 0 Then Return TarifBaseItemData.DeleteTarifBase(value.TarifBaseItem)
        Return 0
    End Function
    ''' <summary>
    ''' Deletes every `bien_immo` row with the item's id and returns how many rows the statement
    ''' reports removed.
    ''' </summary>
    Public Shared Function DeleteDetail(ByVal value As BienImmobilier) As Integer
        ' This local Sql hides the ThreadStatic field of the same name, so building this statement
        ' leaves the thread's Sql untouched.
        Dim Sql As String = "DELETE FROM " & m_NomTable1 & " WHERE `ID_ITEM` = @ID_ITEM "
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            ' The id is bound as a parameter here instead of being pasted into the text as the
            ' SELECT methods do.
            cmd.Parameters.AddWithValue("@ID_ITEM", value.IdItem)
            cmd.Parameters("@ID_ITEM").Direction = ParameterDirection.Input
            Return cmd.ExecuteNonQuery()
        Catch ex As MySqlException
            Throw New Exception("Error request delete detail to Database: " + ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "METHODES DIVERSES global************************************************************"
    ''' <summary>
    ''' Returns the highest ID_ITEM in `item` across all groups, not only properties, or 0 when no
    ''' value can be read.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer
        Dim result As Integer = 0
        ' The local Sql again hides the shared field, and the table name is written literally.
        Dim Sql As String = "SELECT MAX(`ID_ITEM`) AS MAX_ID FROM `item`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Try
                ' The aggregate returns exactly one row, so the loop body runs once. On an empty
                ' table MAX gives NULL, GetInt32 throws, the empty catch below discards that
                ' exception, and result keeps its 0. Any other error while reading is discarded
                ' the same way.
                While dr.Read
                    result = dr.GetInt32("MAX_ID")
                End While
            Catch ex As Exception

            End Try
            ' dr is not passed to CloseDataReader here. The method goes straight to its Finally
            ' and FermeConnection.
            Return result
        Catch ex As MySqlException
            ' Only a MySqlException from opening the connection, building the command or running
            ' the query reaches this catch, because errors while reading are absorbed above.
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same pattern as GetMaxId, applied to ORDRE_AFFICHAGE. It returns the highest
    ''' display order among all `item` rows of any group, or 0 when none can be read. For stored
    ''' orders 1, 2 and 5 it returns 5.
    ''' </summary>
    Public Shared Function GetMaxOrdreAffichage() As Integer
        Dim result As Integer = 0
        Dim Sql As String = "SELECT MAX(`ORDRE_AFFICHAGE`) AS MAX_ORDRE FROM `item`"
        Try
            conn = InitialiseConnectionInXmlFile(True)
            cmd = CreateCommande(conn, Sql)
            dr = ExecuteSelectRequete(cmd)
            Try
                ' MAX_ORDRE is NULL when no `item` row has a display order. GetInt32 then throws,
                ' and the catch below leaves result at 0.
                While dr.Read
                    result = dr.GetInt32("MAX_ORDRE")
                End While
            Catch ex As Exception

            End Try
            Return result
        Catch ex As MySqlException
            Throw New Exception("Error request getmaxordre to Database: " & ex.ToString)
        Finally
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
