' Reads and writes client records together with their address. The read methods run a SELECT that
' joins `client` to `adresse`, pass the open reader to one of two row mappers, then close the
' reader and the connection. The mappers copy each column into a Client and its Adresse and build
' LibelleCbo from the label, the contact name and the SIRET. Insert, Update and Delete run their
' statement on `client` first and only then pass the Adresse to AdresseData, so the client
' statement always runs before the address is touched. Every public method rewraps a
' MySqlException as a plain Exception whose message names the operation.
Imports galrarix.soltetia.Data
Imports MySql.Data.MySqlClient

''' <summary>
''' Data access for the `client` table and its joined `adresse` row. All members are Shared, so the
''' connection, command and reader fields (ThreadStatic, one set per thread) are reassigned on every
''' call. Each public method opens its own connection through ModuleConnectManager and closes it in
''' its Finally block.
''' </summary>
Public Class ClientData

    Private Const m_NomTable As String = "`client`"
    Private Const m_NomTable1 As String = "`adresse`"

#Region "VARIABLES MEMBRES"

    Private Shared InfoConn As InfoConnection = New InfoConnection()
    <System.ThreadStatic> Private Shared Sql As String

    <System.ThreadStatic> Private Shared conn As MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    <System.ThreadStatic> Private Shared dr As MySqlDataReader

    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared dr2 As MySqlDataReader

    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet

#End Region

#Region "FONCTIONS"

    ''' <summary>
    ''' Returns each client that has at least one `adresse` row, ordered by LIBELLE ascending.
    ''' Because of the INNER JOIN, a client with no address row is left out, and a client with two
    ''' address rows appears twice, once per row. The lstC created here is replaced by the mapper's
    ''' result, and an empty table gives an empty list.
    ''' </summary>
    Public Shared Function GetClientList() As ClientList

        Dim lstC As ClientList = New ClientList()
        ' SELECT * puts both tables' columns into one row, so the mapper reads client and address
        ' fields by name from the same reader. Both tables have an ID_CLIENT column, and the join
        ' condition makes the two equal.
        Sql = "SELECT * FROM `client`"
        Sql += " INNER JOIN `adresse` ON `adresse`.`ID_CLIENT` = `client`.`ID_CLIENT` "
        Sql += " ORDER BY `LIBELLE` ASC "

        Try
            ' conn is a per-thread shared field, so the Finally below closes the connection opened
            ' here as long as nothing on the same thread reassigns conn in between.
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' CreateListObjClient throws when mapping a row fails.
            lstC = CreateListObjClient(dr)
            ' The reader is closed before the connection, which the Finally block closes
            ' afterwards whether the method returns or throws.
            ModuleConnectManager.CloseDataReader(dr)
            Return lstC

        Catch sqlErr As MySqlException
            ' Only MySqlException is rewrapped, and only its Message is kept. Any other exception,
            ' such as one from the mapper, reaches the caller unchanged, and Finally still runs.
            Throw New Exception("Error getClientList to Database: " + sqlErr.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the client whose ID_CLIENT equals _idClient, with its address. An unknown id gives
    ''' no row, so the caller gets the object New Client() produced rather than Nothing. When the
    ''' client has several address rows, the mapper keeps the one read last.
    ''' </summary>
    Public Shared Function GetClientByIdClient(_idClient As Integer) As Client

        Dim cli As Client = New Client()

        Sql = "SELECT * FROM `client`"
        Sql += " INNER JOIN `adresse` ON `adresse`.`ID_CLIENT` = `client`.`ID_CLIENT` "
        ' The id filter sits in the ON clause, which for an INNER JOIN selects the same rows as a
        ' WHERE would.
        Sql += " AND `adresse`.`ID_CLIENT` = @ID_CLIENT "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            ' The id is sent as a parameter value, not pasted into the SQL text.
            cmd.Parameters.AddWithValue("@ID_CLIENT", _idClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            cli = CreateSingleObjClient(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return cli

        Catch sqlErr As MySqlException
            Throw New Exception("Error getClientList to Database: " + sqlErr.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Returns the client flagged EST_USER_LOGICIEL = 1, together with its address. If no row
    ''' matches, a default Client is returned. When several rows match, CreateSingleObjClient
    ''' overwrites the same object for each one, so the row read last wins, and no ORDER BY decides
    ''' which row that is.
    ''' </summary>
    Public Shared Function getInfosUserLogiciel() As Client

        Dim cli As Client = New Client()

        Sql = "SELECT * FROM `client`"
        Sql += " INNER JOIN `adresse` ON `adresse`.`ID_CLIENT` = `client`.`ID_CLIENT` "
        Sql += " AND `client`.`EST_USER_LOGICIEL` = 1 "

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            cli = CreateSingleObjClient(dr)
            ModuleConnectManager.CloseDataReader(dr)
            Return cli

        Catch sqlErr As MySqlException
            Throw New Exception("Error getInfosUserLogiciel to Database: " + sqlErr.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds one Client per reader row, filling both the client and the address columns. A Nothing
    ''' reader gives an empty list. Any exception while reading, including one from a NULL in a
    ''' column read without a DBNull check, is passed on to the caller.
    ''' </summary>
    Private Shared Function CreateListObjClient(_dr As MySqlDataReader) As ClientList

        Try
            Dim lstC As ClientList = New ClientList()

            If (_dr IsNot Nothing) Then
                ' Each row gets a fresh Client, so list entries never share an object.
                While _dr.Read()

                    Dim cliC As Client = New Client()
                    ' ID_CLIENT, TYPE_CLIENT, EST_USER_LOGICIEL, the two discount percentages, the
                    ' address ids, CIVILITE and the department, region and country ids are read
                    ' with no DBNull check. A NULL in any of them throws.
                    cliC.idClient = _dr.GetInt32("ID_CLIENT")

                    ' The nullable text columns all follow this pattern: the value is read only
                    ' after a DBNull check, so a NULL in the database becomes Nothing on the
                    ' object, while a stored empty string stays an empty string.
                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        cliC.Libelle = _dr.GetString("LIBELLE")
                    Else
                        cliC.Libelle = Nothing
                    End If

                    cliC.TypeClient = _dr.GetInt16("TYPE_CLIENT")

                    ' GetBoolean turns the stored flag into True or False. This is the column
                    ' getInfosUserLogiciel filters on with = 1.
                    cliC.EstUtilisatriceDuLogiciel = _dr.GetBoolean("EST_USER_LOGICIEL")

                    If _dr("SIRET") IsNot DBNull.Value Then
                        cliC.SIRET = _dr.GetString("SIRET")
                    Else
                        cliC.SIRET = Nothing
                    End If

                    If _dr("SIREN") IsNot DBNull.Value Then
                        cliC.SIREN = _dr.GetString("SIREN")
                    Else
                        cliC.SIREN = Nothing
                    End If

                    If _dr("SITE_WEB") IsNot DBNull.Value Then
                        cliC.SiteWeb = _dr.GetString("SITE_WEB")
                    Else
                        cliC.SiteWeb = Nothing
                    End If

                    If _dr("COMMENTAIRE") IsNot DBNull.Value Then
                        cliC.Remarque = _dr.GetString("COMMENTAIRE")
                    Else
                        cliC.Remarque = Nothing
                    End If

                    cliC.PourcentageReductionLocation = _dr.GetDecimal("POURCENT_REDUC_LOC")
                    cliC.PourcentageReductionLivraison = _dr.GetDecimal("POURCENT_REDUC_LIVR")

                    ' The address ids come from the `adresse` half of the joined row. ID_CLIENT is
                    ' read a second time for Adresse.IdClient, and the join makes it equal to the
                    ' client's own id.
                    cliC.Adresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    cliC.Adresse.IdItem = _dr.GetInt32("ID_ITEM")
                    cliC.Adresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    cliC.Adresse.IdEvt = _dr.GetInt32("ID_EVT")
                    cliC.Adresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    cliC.Adresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr("RAISON_SOCIAL") IsNot DBNull.Value Then
                        cliC.Adresse.RaisonSocial = _dr.GetString("RAISON_SOCIAL")
                    Else
                        cliC.Adresse.RaisonSocial = Nothing
                    End If

                    cliC.Adresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr("NOM") IsNot DBNull.Value Then
                        cliC.Adresse.Nom = _dr.GetString("NOM")
                    Else
                        cliC.Adresse.Nom = Nothing
                    End If

                    If _dr("PRENOM") IsNot DBNull.Value Then
                        cliC.Adresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        cliC.Adresse.Prenom = Nothing
                    End If

                    If _dr("NUMERO") IsNot DBNull.Value Then
                        cliC.Adresse.Numero = _dr.GetString("NUMERO")
                    Else
                        cliC.Adresse.Numero = Nothing
                    End If

                    If _dr("ADRESSE1") IsNot DBNull.Value Then
                        cliC.Adresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        cliC.Adresse.AdresseLigne1 = Nothing
                    End If

                    If _dr("ADRESSE2") IsNot DBNull.Value Then
                        cliC.Adresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        cliC.Adresse.AdresseLigne2 = Nothing
                    End If

                    If _dr("CP") IsNot DBNull.Value Then
                        cliC.Adresse.CodePostal = _dr.GetString("CP")
                    Else
                        cliC.Adresse.CodePostal = Nothing
                    End If

                    If _dr("VILLE") IsNot DBNull.Value Then
                        cliC.Adresse.Ville = dr.GetString("VILLE")
                    Else
                        cliC.Adresse.Ville = Nothing
                    End If

                    If _dr("TEL1") IsNot DBNull.Value Then
                        cliC.Adresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        cliC.Adresse.Tel1 = Nothing
                    End If

                    If _dr("TEL2") IsNot DBNull.Value Then
                        cliC.Adresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        cliC.Adresse.Tel2 = Nothing
                    End If

                    If _dr("TEL3") IsNot DBNull.Value Then
                        cliC.Adresse.tel3 = _dr.GetString("TEL3")
                    Else
                        cliC.Adresse.tel3 = Nothing
                    End If

                    If _dr("FAX") IsNot DBNull.Value Then
                        cliC.Adresse.Fax = _dr.GetString("FAX")
                    Else
                        cliC.Adresse.Fax = Nothing
                    End If

                    If _dr("MAIL1") IsNot DBNull.Value Then
                        cliC.Adresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        cliC.Adresse.Email1 = Nothing
                    End If

                    If _dr("MAIL2") IsNot DBNull.Value Then
                        cliC.Adresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        cliC.Adresse.Email2 = Nothing
                    End If

                    cliC.Adresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    cliC.Adresse.IdRegion = _dr.GetInt16("ID_REGION")
                    cliC.Adresse.IdPays = _dr.GetInt16("ID_PAYS")

                    If _dr("GPS_LATITUDE") IsNot DBNull.Value Then
                        cliC.Adresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        cliC.Adresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr("GPS_LONGITUDE") IsNot DBNull.Value Then
                        cliC.Adresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        cliC.Adresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    If _dr("PORTE") IsNot DBNull.Value Then
                        cliC.Adresse.Porte = dr.GetString("PORTE")
                    Else
                        cliC.Adresse.Porte = Nothing
                    End If

                    If _dr("ETAGE") IsNot DBNull.Value Then
                        cliC.Adresse.Etage = dr.GetString("ETAGE")
                    Else
                        cliC.Adresse.Etage = Nothing
                    End If

                    If _dr("BATIMENT") IsNot DBNull.Value Then
                        cliC.Adresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        cliC.Adresse.Batiment = Nothing
                    End If

                    If _dr("ESCALIER") IsNot DBNull.Value Then
                        cliC.Adresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        cliC.Adresse.Escalier = Nothing
                    End If

                    If _dr("NOM_LIEU") IsNot DBNull.Value Then
                        cliC.Adresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        cliC.Adresse.NomLieu = Nothing
                    End If

                    ' REMARQUE holds the address remark. The client's own remark was read from
                    ' COMMENTAIRE above, so the two properties stay separate.
                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        cliC.Adresse.Remarque = dr.GetString("REMARQUE")
                    Else
                        cliC.Adresse.Remarque = Nothing
                    End If

                    ' LibelleCbo starts as the label, gains the contact name in parentheses, then
                    ' the SIRET after a dash. With Libelle "L", Nom "N", Prenom "P" and SIRET "S"
                    ' it becomes "L ( N P) - S". With an empty Nom and a Nothing SIRET it stays
                    ' "L". A Nothing Prenom adds nothing, because string concatenation treats
                    ' Nothing as empty, which gives "L ( N )".
                    cliC.LibelleCbo = cliC.Libelle

                    ' Only Nom decides whether the parenthesised name is added. Prenom alone never
                    ' triggers it.
                    If cliC.Adresse.Nom IsNot Nothing AndAlso cliC.Adresse.Nom <> "" Then
                        cliC.LibelleCbo = cliC.LibelleCbo + " ( " + cliC.Adresse.Nom + " " + cliC.Adresse.Prenom + ")"
                    End If

                    If cliC.SIRET IsNot Nothing AndAlso cliC.SIRET <> "" Then
                        cliC.LibelleCbo = cliC.LibelleCbo + " - " + cliC.SIRET
                    End If

                    lstC.Add(cliC)

                End While
            End If
            ' With a Nothing reader or no rows the loop never runs, and the empty list is
            ' returned.
            Return lstC
        Catch ex As Exception
            ' Any failure, not only database errors, is passed on to the caller, with no partial
            ' result.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps the reader into a single Client, using the same column rules as CreateListObjClient. A
    ''' Nothing reader or an empty result gives a default Client. Any exception is passed on.
    ''' </summary>
    Private Shared Function CreateSingleObjClient(_dr As MySqlDataReader) As Client

        Try
            ' A single Client is created before the loop and every row writes into it. The result
            ' therefore reflects only the last row read, and with no row it keeps whatever New
            ' Client set. It is never Nothing.
            Dim cliC As Client = New Client

            If (_dr IsNot Nothing) Then
                ' The row mapping below matches CreateListObjClient field for field. A column
                ' added, renamed or made nullable has to be handled in both mappers.
                While _dr.Read()

                    cliC.idClient = _dr.GetInt32("ID_CLIENT")

                    If _dr("LIBELLE") IsNot DBNull.Value Then
                        cliC.Libelle = _dr.GetString("LIBELLE")
                    Else
                        cliC.Libelle = Nothing
                    End If

                    cliC.TypeClient = _dr.GetInt16("TYPE_CLIENT")

                    cliC.EstUtilisatriceDuLogiciel = _dr.GetBoolean("EST_USER_LOGICIEL")

                    If _dr("SIRET") IsNot DBNull.Value Then
                        cliC.SIRET = _dr.GetString("SIRET")
                    Else
                        cliC.SIRET = Nothing
                    End If

                    If _dr("SIREN") IsNot DBNull.Value Then
                        cliC.SIREN = _dr.GetString("SIREN")
                    Else
                        cliC.SIREN = Nothing
                    End If

                    If _dr("SITE_WEB") IsNot DBNull.Value Then
                        cliC.SiteWeb = _dr.GetString("SITE_WEB")
                    Else
                        cliC.SiteWeb = Nothing
                    End If

                    If _dr("COMMENTAIRE") IsNot DBNull.Value Then
                        cliC.Remarque = _dr.GetString("COMMENTAIRE")
                    Else
                        cliC.Remarque = Nothing
                    End If

                    cliC.PourcentageReductionLocation = _dr.GetDecimal("POURCENT_REDUC_LOC")
                    cliC.PourcentageReductionLivraison = _dr.GetDecimal("POURCENT_REDUC_LIVR")

                    cliC.Adresse.IdAdresse = _dr.GetInt32("ID_ADRESSE")
                    cliC.Adresse.IdItem = _dr.GetInt32("ID_ITEM")
                    cliC.Adresse.IdClient = _dr.GetInt32("ID_CLIENT")
                    cliC.Adresse.IdEvt = _dr.GetInt32("ID_EVT")
                    cliC.Adresse.IdChantier = _dr.GetInt32("ID_CHANTIER")
                    cliC.Adresse.IdAgence = _dr.GetInt32("ID_AGENCE")

                    If _dr("RAISON_SOCIAL") IsNot DBNull.Value Then
                        cliC.Adresse.RaisonSocial = _dr.GetString("RAISON_SOCIAL")
                    Else
                        cliC.Adresse.RaisonSocial = Nothing
                    End If

                    cliC.Adresse.Civilite = _dr.GetInt16("CIVILITE")

                    If _dr("NOM") IsNot DBNull.Value Then
                        cliC.Adresse.Nom = _dr.GetString("NOM")
                    Else
                        cliC.Adresse.Nom = Nothing
                    End If

                    If _dr("PRENOM") IsNot DBNull.Value Then
                        cliC.Adresse.Prenom = _dr.GetString("PRENOM")
                    Else
                        cliC.Adresse.Prenom = Nothing
                    End If

                    If _dr("NUMERO") IsNot DBNull.Value Then
                        cliC.Adresse.Numero = _dr.GetString("NUMERO")
                    Else
                        cliC.Adresse.Numero = Nothing
                    End If

                    If _dr("ADRESSE1") IsNot DBNull.Value Then
                        cliC.Adresse.AdresseLigne1 = _dr.GetString("ADRESSE1")
                    Else
                        cliC.Adresse.AdresseLigne1 = Nothing
                    End If

                    If _dr("ADRESSE2") IsNot DBNull.Value Then
                        cliC.Adresse.AdresseLigne2 = _dr.GetString("ADRESSE2")
                    Else
                        cliC.Adresse.AdresseLigne2 = Nothing
                    End If

                    If _dr("CP") IsNot DBNull.Value Then
                        cliC.Adresse.CodePostal = _dr.GetString("CP")
                    Else
                        cliC.Adresse.CodePostal = Nothing
                    End If

                    If _dr("VILLE") IsNot DBNull.Value Then
                        cliC.Adresse.Ville = dr.GetString("VILLE")
                    Else
                        cliC.Adresse.Ville = Nothing
                    End If

                    If _dr("TEL1") IsNot DBNull.Value Then
                        cliC.Adresse.Tel1 = _dr.GetString("TEL1")
                    Else
                        cliC.Adresse.Tel1 = Nothing
                    End If

                    If _dr("TEL2") IsNot DBNull.Value Then
                        cliC.Adresse.Tel2 = _dr.GetString("TEL2")
                    Else
                        cliC.Adresse.Tel2 = Nothing
                    End If

                    If _dr("TEL3") IsNot DBNull.Value Then
                        cliC.Adresse.tel3 = _dr.GetString("TEL3")
                    Else
                        cliC.Adresse.tel3 = Nothing
                    End If

                    If _dr("FAX") IsNot DBNull.Value Then
                        cliC.Adresse.Fax = _dr.GetString("FAX")
                    Else
                        cliC.Adresse.Fax = Nothing
                    End If

                    If _dr("MAIL1") IsNot DBNull.Value Then
                        cliC.Adresse.Email1 = _dr.GetString("MAIL1")
                    Else
                        cliC.Adresse.Email1 = Nothing
                    End If

                    If _dr("MAIL2") IsNot DBNull.Value Then
                        cliC.Adresse.Email2 = _dr.GetString("MAIL2")
                    Else
                        cliC.Adresse.Email2 = Nothing
                    End If

                    cliC.Adresse.IdDepartement = _dr.GetInt16("ID_DEPARTEMENT")
                    cliC.Adresse.IdRegion = _dr.GetInt16("ID_REGION")
                    cliC.Adresse.IdPays = _dr.GetInt16("ID_PAYS")

                    If _dr("GPS_LATITUDE") IsNot DBNull.Value Then
                        cliC.Adresse.GPS_Coordonnees.Latitude = dr.GetString("GPS_LATITUDE")
                    Else
                        cliC.Adresse.GPS_Coordonnees.Latitude = Nothing
                    End If

                    If _dr("GPS_LONGITUDE") IsNot DBNull.Value Then
                        cliC.Adresse.GPS_Coordonnees.Longitude = dr.GetString("GPS_LONGITUDE")
                    Else
                        cliC.Adresse.GPS_Coordonnees.Longitude = Nothing
                    End If

                    If _dr("PORTE") IsNot DBNull.Value Then
                        cliC.Adresse.Porte = dr.GetString("PORTE")
                    Else
                        cliC.Adresse.Porte = Nothing
                    End If

                    If _dr("ETAGE") IsNot DBNull.Value Then
                        cliC.Adresse.Etage = dr.GetString("ETAGE")
                    Else
                        cliC.Adresse.Etage = Nothing
                    End If

                    If _dr("BATIMENT") IsNot DBNull.Value Then
                        cliC.Adresse.Batiment = dr.GetString("BATIMENT")
                    Else
                        cliC.Adresse.Batiment = Nothing
                    End If

                    If _dr("ESCALIER") IsNot DBNull.Value Then
                        cliC.Adresse.Escalier = dr.GetString("ESCALIER")
                    Else
                        cliC.Adresse.Escalier = Nothing
                    End If

                    If _dr("NOM_LIEU") IsNot DBNull.Value Then
                        cliC.Adresse.NomLieu = dr.GetString("NOM_LIEU")
                    Else
                        cliC.Adresse.NomLieu = Nothing
                    End If

                    If _dr("REMARQUE") IsNot DBNull.Value Then
                        cliC.Adresse.Remarque = dr.GetString("REMARQUE")
                    Else
                        cliC.Adresse.Remarque = Nothing
                    End If

                    ' Same LibelleCbo rule as in CreateListObjClient: label, then " ( Nom Prenom)"
                    ' when Nom is non-empty, then " - SIRET" when SIRET is non-empty.
                    cliC.LibelleCbo = cliC.Libelle

                    If cliC.Adresse.Nom IsNot Nothing AndAlso cliC.Adresse.Nom <> "" Then
                        cliC.LibelleCbo = cliC.LibelleCbo + " ( " + cliC.Adresse.Nom + " " + cliC.Adresse.Prenom + ")"
                    End If

                    If cliC.SIRET IsNot Nothing AndAlso cliC.SIRET <> "" Then
                        cliC.LibelleCbo = cliC.LibelleCbo + " - " + cliC.SIRET
                    End If

                End While
            End If
            Return cliC
        Catch ex As Exception
            ' The exception is rethrown unchanged. The public caller wraps it only when it is a
            ' MySqlException.
            Throw
        End Try
    End Function

#Region "Écriture BDD"

    ''' <summary>
    ''' Writes a new `client` row from value, stores the id MySQL assigned in both value.idClient
    ''' and value.Adresse.IdClient, then inserts the address through InsertAdresseClient. The client
    ''' id is returned, and the address insert's result is discarded. The INSERT names no columns,
    ''' so its ten values must stay in the table's column order: id, user flag, label, type, SIRET,
    ''' SIREN, web site, comment, rental discount, delivery discount.
    ''' </summary>
    Public Shared Function Insert(value As Client) As Integer

        Sql = "INSERT INTO `client` VALUES (@ID_CLIENT,@EST_USER_LOGICIEL,@LIBELLE,@TYPE_CLIENT,@SIRET,@SIREN,@SITE_WEB,@COMMENTAIRE,@POURCENT_REDUC_LOC,@POURCENT_REDUC_LIVR)"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' No id is supplied. The id the database assigns is read back afterwards from cmd.
            cmd.Parameters.AddWithValue("@ID_CLIENT", Nothing)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_USER_LOGICIEL", value.EstUtilisatriceDuLogiciel)
            cmd.Parameters("@EST_USER_LOGICIEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_CLIENT", value.TypeClient)
            cmd.Parameters("@TYPE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIRET", value.SIRET)
            cmd.Parameters("@SIRET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIREN", value.SIREN)
            cmd.Parameters("@SIREN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_WEB", value.SiteWeb)
            cmd.Parameters("@SITE_WEB").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMMENTAIRE", value.Remarque)
            cmd.Parameters("@COMMENTAIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENT_REDUC_LOC", value.PourcentageReductionLocation)
            cmd.Parameters("@POURCENT_REDUC_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENT_REDUC_LIVR", value.PourcentageReductionLivraison)
            cmd.Parameters("@POURCENT_REDUC_LIVR").Direction = ParameterDirection.Input


            ' The address is written only after this statement, because it needs the client id
            ' that this insert produces.
            cmd.ExecuteNonQuery()

            ' The new id is the one the database assigned to this command's insert.
            value.idClient = CInt(cmd.LastInsertedId)
            ' Copied into the address so the row AdresseData writes refers to this client.
            value.Adresse.IdClient = value.idClient

            InsertAdresseClient(value)

            Return value.idClient

        Catch sqlErr As MySqlException
            ' Only MySqlException is rewrapped here. If the address insert throws some other
            ' exception, it reaches the caller as is, after the client row has already been
            ' written by the statement above.
            Throw New Exception("Error request inserting to Database: " + sqlErr.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Inserts value.Adresse only when the client has a positive id. Otherwise no database call is
    ''' made and 0 is returned. IdAdresse is set to 0 before the call, so any id the object already
    ''' carried is not passed to AdresseData.Insert, whose result is returned.
    ''' </summary>
    Private Shared Function InsertAdresseClient(value As Client) As Integer

        Dim retourInsertItem As Integer

        If value.idClient > 0 Then

            value.Adresse.IdAdresse = 0
            retourInsertItem = AdresseData.Insert(value.Adresse)

        End If

        Return retourInsertItem

    End Function

    ''' <summary>
    ''' Rewrites the `client` row matched by value.idClient, then updates the address when it has an
    ''' id. The result adds the count ExecuteNonQuery reports for the client to
    ''' UpdateAdresseClient's result. For example, 1 for the client plus 1 from the address gives 2,
    ''' and a client whose address has IdAdresse 0 gives 1. An idClient matching no row contributes
    ''' 0, yet the address update still runs.
    ''' </summary>
    Public Shared Function Update(value As Client) As Integer

        ' All nine data columns are overwritten from value, including those the caller left unset.
        ' ID_CLIENT appears only in the WHERE clause and is never changed.
        Sql = "UPDATE `client` SET `LIBELLE` = @LIBELLE,`EST_USER_LOGICIEL` = @EST_USER_LOGICIEL, `TYPE_CLIENT` = @TYPE_CLIENT, `SIRET` = @SIRET,`SIREN` = @SIREN,`SITE_WEB` = @SITE_WEB,`COMMENTAIRE` = @COMMENTAIRE,`POURCENT_REDUC_LOC` = @POURCENT_REDUC_LOC,`POURCENT_REDUC_LIVR` = @POURCENT_REDUC_LIVR WHERE `ID_CLIENT` = @ID_CLIENT"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.idClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@EST_USER_LOGICIEL", value.EstUtilisatriceDuLogiciel)
            cmd.Parameters("@EST_USER_LOGICIEL").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@LIBELLE", value.Libelle)
            cmd.Parameters("@LIBELLE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@TYPE_CLIENT", value.TypeClient)
            cmd.Parameters("@TYPE_CLIENT").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIRET", value.SIRET)
            cmd.Parameters("@SIRET").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SIREN", value.SIREN)
            cmd.Parameters("@SIREN").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@SITE_WEB", value.SiteWeb)
            cmd.Parameters("@SITE_WEB").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@COMMENTAIRE", value.Remarque)
            cmd.Parameters("@COMMENTAIRE").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENT_REDUC_LOC", value.PourcentageReductionLocation)
            cmd.Parameters("@POURCENT_REDUC_LOC").Direction = ParameterDirection.Input

            cmd.Parameters.AddWithValue("@POURCENT_REDUC_LIVR", value.PourcentageReductionLivraison)
            cmd.Parameters("@POURCENT_REDUC_LIVR").Direction = ParameterDirection.Input

            Dim retourUpdateElement As Integer = cmd.ExecuteNonQuery()

            Dim retourUpdateAdresseEvt As Integer = UpdateAdresseClient(value)

            Return retourUpdateElement + retourUpdateAdresseEvt

        Catch sqlErr As MySqlException
            ' Unlike the read methods, the wrapped message is built with ToString, so it carries
            ' the stack trace as well as the message text.
            Throw New Exception("Error request update to Database: " + sqlErr.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Calls AdresseData.Update only when IdAdresse is positive and returns its result. An address
    ''' with id 0 or less is skipped and 0 is returned; no insert is attempted in its place.
    ''' </summary>
    Private Shared Function UpdateAdresseClient(value As Client) As Integer

        Dim retourModifAdresse As Integer

        If value.Adresse.IdAdresse > 0 Then

            retourModifAdresse = AdresseData.Update(value.Adresse)

            Return retourModifAdresse

        End If

        Return 0

    End Function

    ''' <summary>
    ''' Deletes the `client` row of value.idClient, then its address when value.Adresse.IdAdresse is
    ''' positive, and returns the sum of both counts. Only the ids carried by value are used and
    ''' nothing is reloaded, so an address whose id the object does not hold is left in place.
    ''' </summary>
    Public Shared Function Delete(value As Client) As Integer

        ' Kept in a local string rather than in the shared Sql field.
        Dim requeteDelete As String = "DELETE FROM `client` WHERE `ID_CLIENT` = @ID_CLIENT"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, requeteDelete)

            cmd.Parameters.AddWithValue("@ID_CLIENT", value.idClient)
            cmd.Parameters("@ID_CLIENT").Direction = ParameterDirection.Input

            ' The client row is deleted before the address, mirroring Insert and Update, which
            ' also handle `client` first.
            Dim retourDelItem As Integer = cmd.ExecuteNonQuery()

            Dim retourDelAdresse As Integer = DeleteAdresseClient(value)

            Return retourDelItem + retourDelAdresse

        Catch sqlErr As MySqlException
            Throw New Exception("Error request delete to Database: " + sqlErr.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' When IdAdresse is 0 or less, the function reaches End Function without a Return and gives
    ''' Integer's default, 0, so Delete adds nothing for the address.
    ''' </summary>
    Private Shared Function DeleteAdresseClient(value As Client) As Integer

        Dim retourDelAdresse As Integer

        If value.Adresse.IdAdresse > 0 Then
            retourDelAdresse = AdresseData.Delete(value.Adresse)
            Return retourDelAdresse
        End If

    End Function

#End Region

    ''' <summary>
    ''' Returns the highest ID_CLIENT in the table, or 0 when the table is empty.
    ''' </summary>
    Public Shared Function GetMaxId() As Integer

        ' Stays 0 unless a non-NULL MAX_ID is read.
        Dim parentId As Integer

        ' An aggregate with no GROUP BY always yields exactly one row, so the loop reads once. On
        ' an empty table, MAX_ID is NULL and 0 is returned.
        Dim requeteMaxId As String = "SELECT MAX(`ID_CLIENT`) AS MAX_ID FROM `client`"

        Try
            conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            cmd = ModuleConnectManager.CreateCommande(conn, requeteMaxId)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)

            While dr.Read
                If dr("MAX_ID") IsNot DBNull.Value Then
                    parentId = dr.GetInt32("MAX_ID")
                End If
            End While

            Return parentId

        Catch sqlErr As MySqlException
            ' As in Update and Delete, the wrapped message uses ToString. The Finally below closes
            ' the connection even though the reader here is never passed to CloseDataReader.
            Throw New Exception("Error request getmaxid to Database: " + sqlErr.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

#End Region

End Class
