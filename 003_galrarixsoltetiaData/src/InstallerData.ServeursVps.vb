' Reads, inserts, updates and deletes rows of the MySQL table serveur_vps and maps them to VPSHost
' objects, and it also offers helpers that store a connection string, build a database-creation
' script and test a connection. Every database method uses the same loop: it opens a connection
' from the writable master list, builds a parameterised command, checks the connection with
' VerifyEtatConnexion and then executes the command. Each failed attempt raises the counter
' m_nbTentativeConnection until it reaches m_nbTentativeConnectionMax, and then
' DemandeRetryTestConnexionBdd decides whether the counter is reset for another round. The
' connection, command, reader and SQL text (conn, cmd, dr, Sql) are not locals but fields shared
' by every call, so calls to these methods must not overlap. The mapping helpers turn a reader
' into one VPSHost or a list of them, and they return Nothing when mapping fails.
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient

Partial Public Class InstallerData
    ' private data
    ' liste des differentes chaines de connexions pour l'acces read/write
    ' variables de controle de nombre de tentatives de connexion au serveur


    Public Shared Function GetServeurVpsByIdServeur(_idVpsHost As Integer) As VPSHost
        ' Returns the VPSHost whose ID_SERVEUR equals _idVpsHost, or Nothing when the user
        ' declines further connection attempts. Each pass either succeeds and returns, or counts
        ' one failed attempt and loops again. For example, with a maximum of 3, three failed opens
        ' lead to the retry prompt, and answering yes allows three more attempts. An id with no
        ' matching row gives a freshly constructed VPSHost rather than Nothing, because
        ' CreateSingleObjServeurVPS fills the object only inside its Read loop.
        Try
            ' boucle is cleared at the start of each pass and set back to True only by a failed
            ' attempt or an accepted retry. The loop therefore ends either through the Return on
            ' success or after the user refuses.
            Dim boucle As Boolean = True
            While boucle
                boucle = False
                ' on essaye au max de se connecter a la base de donnee 
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    ' A new connection is requested on every pass, so a failed attempt is followed
                    ' by a completely fresh open from the writable master list.
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    ' controle si la connexion est ouverte
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' SELECT * returns every column, so the table must contain each column
                        ' name that CreateSingleObjServeurVPS reads by name. If one is missing,
                        ' that helper catches the error and this method returns Nothing.
                        Sql = "SELECT * FROM `serveur_vps`" &
                              "WHERE `ID_SERVEUR` = @ID_SERVEUR "
                        ' creation de la commande
                        cmd = CreateCommande(conn, Sql)
                        ' Binding the id as a parameter keeps it out of the SQL text. The Input
                        ' direction set on the next line is already the default for parameters,
                        ' but it is set explicitly everywhere in this class.
                        cmd.Parameters.AddWithValue("@ID_SERVEUR", _idVpsHost)
                        cmd.Parameters("@ID_SERVEUR").Direction = ParameterDirection.Input
                        ' execute la requete 
                        If VerifyEtatConnexion(conn) Then
                            ' on reset les tentatives de connexions
                            m_nbTentativeConnection = 0
                            Dim lesServeursVPS As New VPSHost
                            ' dr is a shared field. CreateSingleObjServeurVPS reads the reader to
                            ' its end before it is closed on the next lines.
                            dr = ExecuteSelectRequete(cmd)
                            lesServeursVPS = CreateSingleObjServeurVPS(dr)
                            ' on force la sortie de boucle
                            boucle = False
                            ' fermeture du datareader
                            CloseDataReader(dr)
                            ' The connection is closed here before returning, and FermeConnection
                            ' runs again on the same conn in Finally.
                            FermeConnection(conn)
                            ' retour des resultats
                            Return lesServeursVPS
                        Else
                            ' A connection that opened but failed VerifyEtatConnexion counts as
                            ' one failed attempt, exactly like a connection that never opened.
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        ' on incremente de 1 le nombre de tentatives de connexions  
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    ' on redonne de nouvelles tentatives de connexion sur la demande de l'utilisateur 
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While
            ' Reached only after the user declines further attempts.
            Return Nothing
        Catch ex As Exception
            ' Any failure, including one raised by the retry prompt, is rethrown as a plain
            ' Exception with a prefix and the original message text only.
            Throw New Exception("Error getServeurById to Database: " & ex.Message)
        Finally
            ' Finally resets the counter on every exit path: a return, a refusal or an exception.
            ' The next call in this class therefore starts with the full number of attempts.
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' permets de creer une liste de serveurs
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns>liste des serveurs</returns>
    ''' <remarks></remarks>
    Private Shared Function CreateListObjServeurVps(_dr As MySqlDataReader) As VPSHostList
        ' Builds one VPSHost per row of _dr, in reader order, and a Nothing reader gives an empty
        ' list. Any exception while mapping discards the whole list and returns Nothing instead.
        ' Examples are a DBNull in a column read with GetInt16, GetBoolean or GetDecimal, or a
        ' missing column. Callers must therefore handle both Nothing and an empty list.
        Try
            Dim lesServeurs As New VPSHostList
            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim leServeur As New VPSHost
                    ' ID_SERVEUR, ORDRE_AFFICHAGE, ID_LIEU and ID_PUISSANCE are all read with
                    ' GetInt16, so these ids are handled as 16-bit values on the VPSHost side.
                    leServeur.IdServeurVPS = _dr.GetInt16("ID_SERVEUR")
                    leServeur.OrdreAffichage = _dr.GetInt16("ORDRE_AFFICHAGE")
                    ' The flag columns are read with GetBoolean without a DBNull check, so a NULL
                    ' in any of them makes the mapping fail for the whole reader.
                    leServeur.EstServeurSecours = _dr.GetBoolean("EST_SERVEUR_SECOURS")
                    leServeur.EstServeurBaseGratuit = _dr.GetBoolean("EST_SERVEUR_BASE")
                    leServeur.EstServeurDeTest = _dr.GetBoolean("EST_SERVEUR_TEST")
                    leServeur.EstSelectionnable = _dr.GetBoolean("EST_SELECTIONNABLE")
                    leServeur.EstComplet = _dr.GetBoolean("EST_COMPLET")
                    ' Each nullable text column is tested against DBNull before GetString and is
                    ' mapped to Nothing when empty. Only the columns guarded this way may hold
                    ' NULL.
                    If Not _dr("SERVEUR_BDD") Is DBNull.Value Then
                        leServeur.ServeurBddName = _dr.GetString("SERVEUR_BDD")
                    Else
                        leServeur.ServeurBddName = Nothing
                    End If
                    If Not _dr("SERVEUR_ADRESS") Is DBNull.Value Then
                        leServeur.ServeurAdress = _dr.GetString("SERVEUR_ADRESS")
                    Else
                        leServeur.ServeurAdress = Nothing
                    End If
                    If Not _dr("SERVEUR_LOGIN") Is DBNull.Value Then
                        leServeur.ServeurBddLogin = _dr.GetString("SERVEUR_LOGIN")
                    Else
                        leServeur.ServeurBddLogin = Nothing
                    End If
                    If Not _dr("SERVEUR_PASSWORD") Is DBNull.Value Then
                        leServeur.ServeurBddPassword = _dr.GetString("SERVEUR_PASSWORD")
                    Else
                        leServeur.ServeurBddPassword = Nothing
                    End If
                    If Not _dr("SERVEUR_PORT") Is DBNull.Value Then
                        ' SERVEUR_PORT is read with GetString, so the port is carried as text
                        ' exactly as stored, not parsed as a number.
                        leServeur.ServeurBddPort = _dr.GetString("SERVEUR_PORT")
                    Else
                        leServeur.ServeurBddPort = Nothing
                    End If
                    ' ID_LIEU and ID_PUISSANCE are read without a DBNull check, so a server row
                    ' must always have a place and a power id.
                    leServeur.IdLieuServeur = _dr.GetInt16("ID_LIEU")
                    If Not _dr("LIBELLE_LIEU") Is DBNull.Value Then
                        leServeur.LibelleLieuServeur = _dr.GetString("LIBELLE_LIEU")
                    Else
                        leServeur.LibelleLieuServeur = Nothing
                    End If
                    leServeur.IdPuissance = _dr.GetInt16("ID_PUISSANCE")
                    If Not _dr("LIBELLE_PUISSANCE") Is DBNull.Value Then
                        leServeur.LibellePuissance = _dr.GetString("LIBELLE_PUISSANCE")
                    Else
                        leServeur.LibellePuissance = Nothing
                    End If
                    If Not _dr("LIBELLE_CBO") Is DBNull.Value Then
                        leServeur.LibelleCboCompteVPSExistant = _dr.GetString("LIBELLE_CBO")
                    Else
                        leServeur.LibelleCboCompteVPSExistant = Nothing
                    End If
                    If Not _dr("PROVIDER") Is DBNull.Value Then
                        leServeur.Provider = _dr.GetString("PROVIDER")
                    Else
                        leServeur.Provider = Nothing
                    End If
                    ' The prices are read with GetDecimal and have no DBNull check, so both
                    ' PRIX_MOIS and PRIX_ANNEE must be filled.
                    leServeur.PrixMois = _dr.GetDecimal("PRIX_MOIS")
                    leServeur.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")
                    leServeur.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")
                    If Not _dr("DESCRIPTIF") Is DBNull.Value Then
                        leServeur.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        leServeur.Descriptif = Nothing
                    End If
                    If Not _dr("CODE_BTN_PAYPAL") Is DBNull.Value Then
                        leServeur.CodeBoutonPaypal = _dr.GetString("CODE_BTN_PAYPAL")
                    Else
                        leServeur.CodeBoutonPaypal = Nothing
                    End If

                    ' The row is added only after every field has mapped, so a failure partway
                    ' through a row never leaves a half-filled server in the list.
                    lesServeurs.Add(leServeur)
                End While
            End If
            Return lesServeurs
        Catch ex As Exception
            ' Returns Nothing rather than the rows mapped so far.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' permets de creer un seul serveur
    ''' </summary>
    ''' <param name="_dr"></param>
    ''' <returns>serveur</returns>
    ''' <remarks></remarks>
    Private Shared Function CreateSingleObjServeurVPS(_dr As MySqlDataReader) As VPSHost
        ' Maps _dr into a single VPSHost using the same column rules as CreateListObjServeurVps.
        ' With no rows, or with a Nothing reader, the freshly constructed VPSHost is returned
        ' unchanged. Any mapping exception returns Nothing instead.
        Try
            Dim leServeur As New VPSHost
            If _dr IsNot Nothing Then
                ' Every pass reassigns every field of the same object, nulls included, so the last
                ' row wins completely. For example, rows for servers 4 and then 7 leave the object
                ' describing server 7.
                While _dr.Read()
                    leServeur.IdServeurVPS = _dr.GetInt16("ID_SERVEUR")
                    leServeur.OrdreAffichage = _dr.GetInt16("ORDRE_AFFICHAGE")
                    leServeur.EstServeurSecours = _dr.GetBoolean("EST_SERVEUR_SECOURS")
                    leServeur.EstServeurBaseGratuit = _dr.GetBoolean("EST_SERVEUR_BASE")
                    leServeur.EstServeurDeTest = _dr.GetBoolean("EST_SERVEUR_TEST")
                    leServeur.EstSelectionnable = _dr.GetBoolean("EST_SELECTIONNABLE")
                    leServeur.EstComplet = _dr.GetBoolean("EST_COMPLET")
                    If Not _dr("SERVEUR_BDD") Is DBNull.Value Then
                        leServeur.ServeurBddName = _dr.GetString("SERVEUR_BDD")
                    Else
                        leServeur.ServeurBddName = Nothing
                    End If
                    If Not _dr("SERVEUR_ADRESS") Is DBNull.Value Then
                        leServeur.ServeurAdress = _dr.GetString("SERVEUR_ADRESS")
                    Else
                        leServeur.ServeurAdress = Nothing
                    End If
                    If Not _dr("SERVEUR_LOGIN") Is DBNull.Value Then
                        leServeur.ServeurBddLogin = _dr.GetString("SERVEUR_LOGIN")
                    Else
                        leServeur.ServeurBddLogin = Nothing
                    End If
                    If Not _dr("SERVEUR_PASSWORD") Is DBNull.Value Then
                        leServeur.ServeurBddPassword = _dr.GetString("SERVEUR_PASSWORD")
                    Else
                        leServeur.ServeurBddPassword = Nothing
                    End If
                    If Not _dr("SERVEUR_PORT") Is DBNull.Value Then
                        leServeur.ServeurBddPort = _dr.GetString("SERVEUR_PORT")
                    Else
                        leServeur.ServeurBddPort = Nothing
                    End If
                    leServeur.IdLieuServeur = _dr.GetInt16("ID_LIEU")
                    If Not _dr("LIBELLE_LIEU") Is DBNull.Value Then
                        leServeur.LibelleLieuServeur = _dr.GetString("LIBELLE_LIEU")
                    Else
                        leServeur.LibelleLieuServeur = Nothing
                    End If
                    leServeur.IdPuissance = _dr.GetInt16("ID_PUISSANCE")
                    If Not _dr("LIBELLE_PUISSANCE") Is DBNull.Value Then
                        leServeur.LibellePuissance = _dr.GetString("LIBELLE_PUISSANCE")
                    Else
                        leServeur.LibellePuissance = Nothing
                    End If
                    If Not _dr("LIBELLE_CBO") Is DBNull.Value Then
                        leServeur.LibelleCboCompteVPSExistant = _dr.GetString("LIBELLE_CBO")
                    Else
                        leServeur.LibelleCboCompteVPSExistant = Nothing
                    End If
                    If Not _dr("PROVIDER") Is DBNull.Value Then
                        leServeur.Provider = _dr.GetString("PROVIDER")
                    Else
                        leServeur.Provider = Nothing
                    End If
                    leServeur.PrixMois = _dr.GetDecimal("PRIX_MOIS")
                    leServeur.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")
                    leServeur.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")
                    If Not _dr("DESCRIPTIF") Is DBNull.Value Then
                        leServeur.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        leServeur.Descriptif = Nothing
                    End If
                    If Not _dr("CODE_BTN_PAYPAL") Is DBNull.Value Then
                        leServeur.CodeBoutonPaypal = _dr.GetString("CODE_BTN_PAYPAL")
                    Else
                        leServeur.CodeBoutonPaypal = Nothing
                    End If
                End While
            End If
            ' Returns the object even when no row was read, so an empty result is not signalled by
            ' Nothing.
            Return leServeur
        Catch ex As Exception
            ' A mapping error becomes Nothing, which GetServeurVpsByIdServeur then returns to its
            ' caller.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' insert un serveur vps de l'hebergeur
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>id du serveur cree, -1 si pas de creation</returns>
    ''' <remarks></remarks>
    Public Shared Function InsertServeurVPS(value As VPSHost) As Integer
        ' Inserts value as a new serveur_vps row and returns the generated id, which is also
        ' written back into value.IdServeurVPS. A return of -1 means the user declined further
        ' connection attempts. Retries, counter reset and connection closing follow the same loop
        ' as GetServeurVpsByIdServeur.
        Dim retour As Integer = -1
        Try
            ' contruction de la requete
            Dim boucle As Boolean = True
            While boucle
                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The INSERT has no column list, so the placeholders must match the
                        ' table's column order and count exactly. Note that SERVEUR_ADRESS comes
                        ' before SERVEUR_BDD and LIBELLE_CBO comes before ID_PUISSANCE here. A
                        ' column added to the table needs a matching placeholder and parameter
                        ' here too.
                        Sql = "INSERT INTO `serveur_vps` VALUES (" _
                                    & "@ID_SERVEUR" _
                                    & ",@ORDRE_AFFICHAGE" _
                                    & ",@EST_SERVEUR_SECOURS" _
                                    & ",@EST_SERVEUR_BASE" _
                                    & ",@EST_SERVEUR_TEST" _
                                    & ",@EST_SELECTIONNABLE" _
                                    & ",@EST_COMPLET" _
                                    & ", @SERVEUR_ADRESS" _
                                    & ", @SERVEUR_BDD" _
                                    & ",@SERVEUR_LOGIN" _
                                    & ",@SERVEUR_PASSWORD" _
                                    & ",@SERVEUR_PORT" _
                                    & ",@ID_LIEU" _
                                    & ",@LIBELLE_LIEU" _
                                    & ",@LIBELLE_CBO" _
                                    & ",@ID_PUISSANCE" _
                                    & ",@LIBELLE_PUISSANCE" _
                                    & ",@PROVIDER" _
                                    & ",@PRIX_MOIS" _
                                    & ",@PRIX_ANNEE" _
                                    & ",@DESCRIPTIF" _
                                    & ",@CODE_BTN_PAYPAL)"
                        ' creation de la commande
                        cmd = CreateCommande(conn, Sql)
                        ' No value is passed for ID_SERVEUR. The id used afterwards is the one
                        ' generated by this statement on this connection.
                        cmd.Parameters.AddWithValue("@ID_SERVEUR", Nothing)
                        cmd.Parameters("@ID_SERVEUR").Direction = ParameterDirection.Input
                        ' Parameters bind by name, so the order of these AddWithValue calls does
                        ' not have to follow the VALUES list. Each value is taken from the VPSHost
                        ' exactly as the caller filled it.
                        cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", value.OrdreAffichage)
                        cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_SECOURS", value.EstServeurSecours)
                        cmd.Parameters("@EST_SERVEUR_SECOURS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_BASE", value.EstServeurBaseGratuit)
                        cmd.Parameters("@EST_SERVEUR_BASE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_TEST", value.EstServeurDeTest)
                        cmd.Parameters("@EST_SERVEUR_TEST").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SELECTIONNABLE", value.EstSelectionnable)
                        cmd.Parameters("@EST_SELECTIONNABLE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_COMPLET", value.EstComplet)
                        cmd.Parameters("@EST_COMPLET").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_ADRESS", value.ServeurAdress)
                        cmd.Parameters("@SERVEUR_ADRESS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_BDD", value.ServeurBddName)
                        cmd.Parameters("@SERVEUR_BDD").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_LOGIN", value.ServeurBddLogin)
                        cmd.Parameters("@SERVEUR_LOGIN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_PASSWORD", value.ServeurBddPassword)
                        cmd.Parameters("@SERVEUR_PASSWORD").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_PORT", value.ServeurBddPort)
                        cmd.Parameters("@SERVEUR_PORT").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_LIEU", value.IdLieuServeur)
                        cmd.Parameters("@ID_LIEU").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_LIEU", value.LibelleLieuServeur)
                        cmd.Parameters("@LIBELLE_LIEU").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_CBO", value.LibelleCboCompteVPSExistant)
                        cmd.Parameters("@LIBELLE_CBO").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_PUISSANCE", value.IdPuissance)
                        cmd.Parameters("@ID_PUISSANCE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_PUISSANCE", value.LibellePuissance)
                        cmd.Parameters("@LIBELLE_PUISSANCE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PROVIDER", value.Provider)
                        cmd.Parameters("@PROVIDER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PRIX_MOIS", value.PrixMois)
                        cmd.Parameters("@PRIX_MOIS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PRIX_ANNEE", value.PrixAnnee)
                        cmd.Parameters("@PRIX_ANNEE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
                        cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@CODE_BTN_PAYPAL", value.CodeBoutonPaypal)
                        cmd.Parameters("@CODE_BTN_PAYPAL").Direction = ParameterDirection.Input
                        ' The connection is checked only after the whole command has been built,
                        ' so a failed check throws the command away and the next pass rebuilds it.
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            ' The counter is reset before executing, so an error raised by the
                            ' insert itself goes straight to the Catch and does not count as a
                            ' connection attempt.
                            cmd.ExecuteNonQuery()
                            ' The new id is the one generated by this insert on this connection,
                            ' so another insert at the same time cannot change it.
                            value.IdServeurVPS = CShort(cmd.LastInsertedId)
                            boucle = False
                            Return value.IdServeurVPS
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While
            ' Reached only when the user declines further attempts, with retour still at -1.
            Return retour
        Catch ex As Exception
            ' Wraps the failure with a prefix and the original message text only.
            Throw New Exception("Error request inserting serveur to Database: " & ex.Message)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' met a jour un serveur
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>1 si mise a jour, &lt;= 0 si pas de mise a jour</returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateServeurVPS(value As VPSHost) As Integer
        ' Overwrites every column except ID_SERVEUR in the row whose id is value.IdServeurVPS, and
        ' returns the count that ExecuteNonQuery reports. The result is 0 when no row has that id,
        ' and -1 when the user declines further attempts. Because every column is set, any field
        ' left Nothing or at its default in value replaces the stored data. Callers should
        ' therefore start from a fully loaded VPSHost, such as one returned by
        ' GetServeurVpsByIdServeur.
        Dim retour As Integer = -1
        Try
            ' contruction de la requete
            Dim boucle As Boolean = True
            While boucle
                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The SET list follows its own order, unlike the insert. Named column
                        ' assignments make that order irrelevant to the table layout.
                        Sql = "UPDATE `serveur_vps` SET " _
                          & "`EST_SERVEUR_SECOURS` = @EST_SERVEUR_SECOURS" _
                          & ",`ORDRE_AFFICHAGE` = @ORDRE_AFFICHAGE" _
                          & ", `EST_SERVEUR_TEST` = @EST_SERVEUR_TEST" _
                          & ",`EST_SELECTIONNABLE` = @EST_SELECTIONNABLE" _
                          & ", `SERVEUR_ADRESS` = @SERVEUR_ADRESS" _
                          & ",`SERVEUR_BDD` = @SERVEUR_BDD" _
                          & ",`SERVEUR_LOGIN` = @SERVEUR_LOGIN" _
                          & ",`EST_SERVEUR_BASE` = @EST_SERVEUR_BASE" _
                          & ",`EST_COMPLET` = @EST_COMPLET" _
                          & ",`SERVEUR_PASSWORD` = @SERVEUR_PASSWORD" _
                          & ",`SERVEUR_PORT` = @SERVEUR_PORT" _
                          & ", `ID_LIEU` = @ID_LIEU" _
                          & ",`LIBELLE_LIEU` = @LIBELLE_LIEU" _
                          & ",`LIBELLE_CBO` = @LIBELLE_CBO" _
                          & ",`ID_PUISSANCE` = @ID_PUISSANCE" _
                          & ",`LIBELLE_PUISSANCE` = @LIBELLE_PUISSANCE" _
                          & ",`PROVIDER` = @PROVIDER" _
                          & ",`PRIX_MOIS` = @PRIX_MOIS" _
                          & ",`PRIX_ANNEE` = @PRIX_ANNEE" _
                          & ",`DESCRIPTIF` = @DESCRIPTIF" _
                          & ",`CODE_BTN_PAYPAL` = @CODE_BTN_PAYPAL " _
                          & " WHERE `ID_SERVEUR` = @ID_SERVEUR"

                        ' creation de la commande
                        cmd = CreateCommande(conn, Sql)
                        ' ID_SERVEUR is used only in the WHERE clause, so the id of an existing
                        ' row cannot be changed through this method.
                        cmd.Parameters.AddWithValue("@ID_SERVEUR", value.IdServeurVPS)
                        cmd.Parameters("@ID_SERVEUR").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ORDRE_AFFICHAGE", value.OrdreAffichage)
                        cmd.Parameters("@ORDRE_AFFICHAGE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_SECOURS", value.EstServeurSecours)
                        cmd.Parameters("@EST_SERVEUR_SECOURS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_BASE", value.EstServeurBaseGratuit)
                        cmd.Parameters("@EST_SERVEUR_BASE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SERVEUR_TEST", value.EstServeurDeTest)
                        cmd.Parameters("@EST_SERVEUR_TEST").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_SELECTIONNABLE", value.EstSelectionnable)
                        cmd.Parameters("@EST_SELECTIONNABLE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@EST_COMPLET", value.EstComplet)
                        cmd.Parameters("@EST_COMPLET").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_ADRESS", value.ServeurAdress)
                        cmd.Parameters("@SERVEUR_ADRESS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_BDD", value.ServeurBddName)
                        cmd.Parameters("@SERVEUR_BDD").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_LOGIN", value.ServeurBddLogin)
                        cmd.Parameters("@SERVEUR_LOGIN").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_PASSWORD", value.ServeurBddPassword)
                        cmd.Parameters("@SERVEUR_PASSWORD").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@SERVEUR_PORT", value.ServeurBddPort)
                        cmd.Parameters("@SERVEUR_PORT").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_LIEU", value.IdLieuServeur)
                        cmd.Parameters("@ID_LIEU").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_LIEU", value.LibelleLieuServeur)
                        cmd.Parameters("@LIBELLE_LIEU").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_CBO", value.LibelleCboCompteVPSExistant)
                        cmd.Parameters("@LIBELLE_CBO").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@ID_PUISSANCE", value.IdPuissance)
                        cmd.Parameters("@ID_PUISSANCE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@LIBELLE_PUISSANCE", value.LibellePuissance)
                        cmd.Parameters("@LIBELLE_PUISSANCE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PROVIDER", value.Provider)
                        cmd.Parameters("@PROVIDER").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PRIX_MOIS", value.PrixMois)
                        cmd.Parameters("@PRIX_MOIS").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@PRIX_ANNEE", value.PrixAnnee)
                        cmd.Parameters("@PRIX_ANNEE").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@DESCRIPTIF", value.Descriptif)
                        cmd.Parameters("@DESCRIPTIF").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@CODE_BTN_PAYPAL", value.CodeBoutonPaypal)
                        cmd.Parameters("@CODE_BTN_PAYPAL").Direction = ParameterDirection.Input
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            ' ExecuteNonQuery's count is returned as it is, without being compared
                            ' to 1.
                            retour = cmd.ExecuteNonQuery()
                            boucle = False
                            Return retour
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While
            ' Reached only after a refusal, with retour still at -1.
            Return retour
        Catch ex As Exception
            ' Rethrows with only the original message and, unlike the other methods, without a
            ' prefix.
            Throw New Exception(ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' supprime un serveur vps hebergeur
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>1 si suppression</returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteServeurVPS(value As VPSHost) As Integer
        ' Deletes the row whose ID_SERVEUR equals value.IdServeurVPS, and no other field of value
        ' is read. Returns the count from ExecuteNonQuery, 0 when no row has that id, or -1 when
        ' the user declines further attempts.
        Dim retour As Integer = -1
        Try
            ' contruction de la requete
            Dim boucle As Boolean = True
            While boucle
                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' The statement is built in a local variable here rather than in the
                        ' shared Sql field, but the command and connection still use the shared
                        ' fields.
                        Dim requete As String = "DELETE FROM `serveur_vps` WHERE `ID_SERVEUR` = @ID_SERVEUR "
                        ' creation de la commande
                        cmd = CreateCommande(conn, requete)

                        cmd.Parameters.AddWithValue("@ID_SERVEUR", value.IdServeurVPS)
                        cmd.Parameters("@ID_SERVEUR").Direction = ParameterDirection.Input
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            retour = cmd.ExecuteNonQuery()
                            boucle = False
                            Return retour
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While
            Return retour
        Catch ex As Exception
            ' ex.ToString puts the exception type and stack trace into the new message, so this
            ' error text is longer than the text from the other methods.
            Throw New Exception("Error request delete serveur to Database: " & ex.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest ID_SERVEUR as a Short, 0 on an empty table (MAX gives NULL), or -1 when
    ''' the user declines further attempts.
    ''' </summary>
    Public Shared Function GetMaxIdServeurVPS() As Short
        ' retour keeps -1 only when the user refuses further connection attempts.
        Dim retour As Short = -1
        Try
            ' contruction de la requete
            Dim boucle As Boolean = True
            While boucle
                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                        ' MAX over an empty table gives one row holding NULL, not zero rows, and
                        ' that is why the DBNull branch below returns 0. For example, ids 1, 2 and
                        ' 5 give 5, and an empty table gives 0.
                        Dim requete As String = "SELECT MAX(`ID_SERVEUR`) AS MAX_ID FROM `serveur_vps`"
                        ' creation de la commande
                        cmd = CreateCommande(conn, requete)
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ExecuteSelectRequete(cmd)
                            ' The aggregate always returns exactly one row, so this loop body runs
                            ' once.
                            While dr.Read()
                                If dr("MAX_ID") IsNot DBNull.Value Then
                                    ' GetInt16 reads the maximum as a 16-bit value, which matches
                                    ' the Short return type.
                                    retour = dr.GetInt16("MAX_ID")
                                Else
                                    retour = 0
                                End If
                            End While
                            boucle = False
                            ' The reader is closed before the connection, the same order
                            ' GetServeurVpsByIdServeur uses.
                            CloseDataReader(dr)
                            ' The connection is closed here and again in Finally.
                            FermeConnection(conn)
                            Return retour
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While
            Return retour
        Catch ex As Exception
            Throw New Exception("Error request getmaxid to Database: " & ex.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' permets de définir le connection string de la bdd locale paramétrée dans VB des clients
    ''' </summary>
    ''' <param name="_connectionStringClassic"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DefinitMasterConnectionStringNetworkClassic(_connectionStringClassic As String) As Boolean
        ' In Visual Basic, comparing a string with "" treats Nothing as an empty string. Both
        ' Nothing and "" therefore return False and leave m_MasterConnectionStringNetworkClassic
        ' unchanged. Any other text is stored as it is.
        If _connectionStringClassic <> "" Then
            m_MasterConnectionStringNetworkClassic = _connectionStringClassic
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' permet de ne creer que la bdd avec 1 table d'init et un insert de param de version du sql
    ''' </summary>
    ''' <param name="_bddname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRequeteSqlCreateBdd(_bddname As String) As String
        ' Builds, but does not run, a script that drops the named database if it exists, recreates
        ' it, switches to it and creates parametrage_installer with a single row whose id_param is
        ' 1. Running the script on an existing database destroys all of its contents. The
        ' statements are separated by semicolons and line breaks, so whatever executes the script
        ' must accept several statements in one batch.
        Try
            ' Wrapping the name in backticks and doubling any backtick inside it keeps the name a
            ' single quoted identifier. For example, a name a`b becomes `a``b`.
            Dim nomBdd As String = "`" & If(_bddname, String.Empty).Replace("`", "``") & "`"
            Dim requete As New Text.StringBuilder
            requete.Append("drop database if exists " & nomBdd & ";")
            requete.AppendLine()
            ' "if not exists" never skips anything here, because the previous statement has just
            ' dropped the database.
            requete.Append("create database if not exists " & nomBdd & ";")
            requete.AppendLine()
            requete.Append("use " & nomBdd & ";")
            requete.AppendLine()
            ' Each statement is placed on its own line by AppendLine, which keeps the script
            ' readable when logged or run statement by statement.
            requete.Append("drop table if exists `parametrage_installer`;")
            requete.AppendLine()
            ' id_param is the primary key, and the table and text column use latin1 with the
            ' latin1_general_ci collation.
            requete.Append("create table if not exists `parametrage_installer` (`id_param` int(10) not null,`version_sql` varchar(50) collate latin1_general_ci not null,")
            requete.Append("primary key (`id_param`)) engine=innodb default charset=latin1 collate=latin1_general_ci;")
            requete.AppendLine()
            ' The table was dropped and recreated just before this insert, so id_param 1 cannot
            ' collide with an existing row.
            requete.Append("insert into `parametrage_installer` (`id_param`, `version_sql`) values (1, '99');")
            Return requete.ToString
        Catch ex As Exception
            ' Returns String.Empty on any failure, so callers should check for an empty script
            ' before running it.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' test l'ouverture de connexion a la base de donnees pour tests avant creation de la bdd
    ''' [fonction permettant de tester la connectionstring saisie par l'utilisateur et de verifier si la saisie est bonne]
    ''' </summary>
    ''' <param name="_sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TestOuvertureConnectionBdd(_sql As String) As Boolean
        ' Passes _sql unchanged to TestAccesHostWidthOuvertureBddConnection and returns its
        ' Boolean result as it is.
        Return TestAccesHostWidthOuvertureBddConnection(_sql)
    End Function

End Class
