Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class InstallerData

#Region "Attributes"

#End Region

#Region "Public Shared Methods"

    ''' <summary>
    ''' Looks up the VPS account rows that match an email and database password, joined with their
    ''' server row, and retries the connection until it opens or the user declines. Each failed
    ''' attempt adds one to the shared m_nbTentativeConnection. Once that count reaches
    ''' m_nbTentativeConnectionMax, DemandeRetryTestConnexionBdd decides whether to reset the count
    ''' and loop again or give up. For example, with a maximum of 3, three failed opens move the
    ''' count 0→1→2→3, and the fourth pass goes to the retry prompt. The method returns the mapped
    ''' list, or Nothing if the retry is declined.
    ''' </summary>
    Public Shared Function GetVPSUserConfigListByEmailAndPassword(_email As String, _passwordVPS As String, Optional _ajouteServeurTest As Boolean = True) As VPSUserConfigList
        Try

            ' The flag starts True so that the loop runs at least once. Each pass clears it, and
            ' only the failure branches and an accepted retry set it back to True, so any other
            ' path leaves the loop.
            Dim errorConnexion As Boolean = True
            While errorConnexion

                errorConnexion = False

                ' The attempt counter is shared class state, not local, and the Finally block
                ' resets it. Concurrent callers therefore see and change the same count.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    ' conn, cmd and dr are assigned without Dim, so they are class-level members
                    ' shared by every call of these Shared methods. The Finally block closes
                    ' whatever conn holds when the method exits.
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    ' A connection that comes back as Nothing, or that is not in the Open state,
                    ' counts as one failed attempt. No command is built in that case.
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The user_vps row is joined to its server through ID_SERVEUR_VPS, so each
                        ' result row carries both the account columns and the serveur_vps columns
                        ' that CreateListObjVPSUserConfig reads.
                        Dim sqlReq As String = "SELECT * FROM `user_vps`"
                        sqlReq &= " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        sqlReq &= " WHERE ((`user_vps`.`email` = @email "
                        sqlReq &= " AND `user_vps`.`password_bdd` = @password_bdd"
                        sqlReq &= " AND `user_vps`.`compte_supprimer` = @compte_supprimer)"
                        ' The WHERE clause opens two parentheses, and each branch closes the outer
                        ' one. With the flag set the filter reads ((email AND password AND not
                        ' deleted) OR id_user_register = 1), so every row of user 1 is returned
                        ' whatever its email, password or deletion flag. Without the flag only the
                        ' matching, non-deleted rows are returned.
                        If _ajouteServeurTest = True Then
                            sqlReq &= " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            sqlReq &= ")"
                        End If
                        ' Rows on test servers come first, then rows on base servers, then the
                        ' rest. Within each group the latest expiration date comes first, so a
                        ' caller that takes the first element gets a test-server row if one
                        ' matched.
                        sqlReq &= " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim userConfig As VPSUserConfigList = New VPSUserConfigList()

                        ' The parameters are bound by name, so the order of the AddWithValue calls
                        ' does not have to follow the order of the placeholders in the SQL text.
                        cmd = ModuleConnectManager.CreateCommande(conn, sqlReq)
                        cmd.Parameters.AddWithValue("@password_bdd", _passwordVPS)
                        cmd.Parameters("@password_bdd").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email", _email)
                        cmd.Parameters("@email").Direction = ParameterDirection.Input

                        ' compte_supprimer is bound to False, so the email/password branch only
                        ' matches accounts whose deletion flag is false.
                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        ' The connection state is checked again after the command is built. Only
                        ' when that check passes is the attempt counter cleared and the query run.
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then

                            m_nbTentativeConnection = 0

                            ' Every row is read into the list before the reader is closed. The
                            ' returned list does not depend on the reader or the connection
                            ' staying open.
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            Dim infosUserVpsListe As VPSUserConfigList = CreateListObjVPSUserConfig(dr)
                            errorConnexion = False

                            'fermeture si non fermé
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)

                            ' Returning from inside Try still runs Finally. Finally resets the
                            ' counter and calls FermeConnection on conn a second time, after it
                            ' was already closed just above.
                            Return infosUserVpsListe

                        Else

                            ' A connection that opened but failed the state check is closed before
                            ' it is counted as a failed attempt. This way the next pass starts
                            ' with a new connection.
                            ModuleConnectManager.FermeConnection(conn)
                            m_nbTentativeConnection += 1
                            errorConnexion = True

                        End If

                    Else

                        m_nbTentativeConnection += 1
                        errorConnexion = True

                    End If

                Else

                    ' The attempt limit has been reached. A True answer clears the counter and
                    ' runs another full round of attempts, while False ends the loop.
                    Dim demandeRetry As Boolean = ModuleConnectManager.DemandeRetryTestConnexionBdd()
                    If demandeRetry = True Then
                        errorConnexion = True
                        m_nbTentativeConnection = 0
                    Else
                        errorConnexion = False
                    End If

                End If

            End While
            ' This is reached only when the retry is declined. Nothing therefore means the
            ' database could not be reached, while an empty list means the query ran and no row
            ' matched.
            Return Nothing

        Catch ex As Exception
            ' Any exception, including a rethrow from CreateListObjVPSUserConfig, is replaced by a
            ' new Exception that keeps only the original message. The original exception type is
            ' not attached as an inner exception.
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)
        Finally
            ' The counter is reset on every exit path (return, give-up or exception), so the next
            ' call starts with the full number of attempts.
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetVPSUserConfigListByEmailAndPassword, with the same retry loop, shared counter
    ''' and result ordering. The first branch of the filter also requires id_user_register to equal
    ''' _idUserLogiciel. When _ajouteServeurTest is True, the OR on id_user_register = 1 still adds
    ''' all of user 1's rows, regardless of the id, email and password passed in.
    ''' </summary>
    Public Shared Function GetVPSUserConfigListByEmailAndPasswordAndIdUserLogiciel(_idUserLogiciel As Integer, _email As String, _passwordVPS As String, Optional _ajouteServeurTest As Boolean = True) As VPSUserConfigList
        Try

            Dim errorConnexion As Boolean = True
            While errorConnexion

                errorConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        Dim sqlReq As String = "SELECT * FROM `user_vps`"
                        sqlReq &= " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        sqlReq &= " WHERE ((`user_vps`.`email` = @email "
                        ' Email, owner id, password and deletion flag must all match in the same
                        ' row for the first branch to select it.
                        sqlReq &= " AND `user_vps`.`id_user_register` = @id_user_register "
                        sqlReq &= " AND `user_vps`.`password_bdd` = @password_bdd"
                        sqlReq &= " AND `user_vps`.`compte_supprimer` = @compte_supprimer)"

                        ' Both branches close the outer parenthesis opened by "WHERE ((". The
                        ' shape of the clause is therefore the same as in the email-only lookup.
                        If _ajouteServeurTest = True Then
                            sqlReq &= " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            sqlReq &= ")"
                        End If
                        sqlReq &= " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim userConfig As VPSUserConfigList = New VPSUserConfigList()

                        cmd = ModuleConnectManager.CreateCommande(conn, sqlReq)
                        ' _idUserLogiciel is compared with id_user_register. With
                        ' _ajouteServeurTest True and _idUserLogiciel = 1, the OR branch already
                        ' matches every row of that user, so the email and password no longer
                        ' filter anything.
                        cmd.Parameters.AddWithValue("@id_user_register", _idUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password_bdd", _passwordVPS)
                        cmd.Parameters("@password_bdd").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email", _email)
                        cmd.Parameters("@email").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        ' The counter is cleared only after a connection passes this check. Failed
                        ' attempts before a successful one do not carry over to the next call.
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then

                            m_nbTentativeConnection = 0

                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            Dim infosUserVpsListe As VPSUserConfigList = CreateListObjVPSUserConfig(dr)
                            errorConnexion = False

                            'fermeture si non fermé
                            ModuleConnectManager.CloseDataReader(dr)
                            ModuleConnectManager.FermeConnection(conn)

                            Return infosUserVpsListe

                        Else

                            ' The connection is closed and the attempt counted, so the loop tries
                            ' again until the shared limit is reached.
                            ModuleConnectManager.FermeConnection(conn)
                            m_nbTentativeConnection += 1
                            errorConnexion = True

                        End If

                    Else

                        m_nbTentativeConnection += 1
                        errorConnexion = True

                    End If

                Else

                    ' The limit has been reached: a True answer restarts the attempts from zero,
                    ' and False makes the method return Nothing.
                    Dim demandeRetry As Boolean = ModuleConnectManager.DemandeRetryTestConnexionBdd()
                    If demandeRetry = True Then
                        errorConnexion = True
                        m_nbTentativeConnection = 0
                    Else
                        errorConnexion = False
                    End If

                End If

            End While
            ' Reached only after a declined retry. Callers must treat Nothing (database
            ' unreachable) differently from an empty list (no matching row).
            Return Nothing

        Catch ex As Exception
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)
        Finally
            ' The shared counter and the connection are reset here on every exit, exactly as in
            ' the email-only lookup.
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "Private Shared Methods"

    ''' <summary>
    ''' Reads every row of the reader into a fresh VPSUserConfigLight, so the object returned is
    ''' built from the last row. If the reader is Nothing or returns no rows, the result is Nothing.
    ''' Any exception while reading is caught and also yields Nothing, so a caller cannot tell a
    ''' read error from an empty result.
    ''' </summary>
    Private Shared Function CreateSingleObjVPSUserConfigLight(_dr As MySqlDataReader) As VPSUserConfigLight
        Try

            Dim vpsConfig As VPSUserConfigLight = Nothing

            If Not _dr Is Nothing Then

                While _dr.Read

                    vpsConfig = New VPSUserConfigLight()
                    vpsConfig.IdConfigVPS = _dr.GetInt32("id")
                    ' id_serveur_vps is read as a 16-bit integer. A stored value outside the Int16
                    ' range, or a NULL, raises an exception, and the Catch turns it into Nothing.
                    vpsConfig.IdServeurVPS = _dr.GetInt16("id_serveur_vps")

                    If Not _dr("libelle_cbo") Is DBNull.Value Then
                        vpsConfig.LibelleCbo = _dr.GetString("libelle_cbo")
                    Else
                        vpsConfig.LibelleCbo = Nothing
                    End If

                    If Not _dr("serveur_adress") Is DBNull.Value Then
                        vpsConfig.BddHost = _dr.GetString("serveur_adress")
                    Else
                        ' A NULL server address becomes an empty string, while the other nullable
                        ' text columns become Nothing. Code that reads BddHost can rely on it
                        ' being non-Nothing whenever a row was read.
                        vpsConfig.BddHost = ""
                    End If

                    If Not _dr("login_bdd") Is DBNull.Value Then
                        vpsConfig.BddLogin = _dr.GetString("login_bdd")
                    Else
                        vpsConfig.BddLogin = Nothing
                    End If

                    If Not _dr("password_bdd") Is DBNull.Value Then
                        vpsConfig.BddPassword = _dr.GetString("password_bdd")
                    Else
                        vpsConfig.BddPassword = Nothing
                    End If

                    If Not _dr("name_bdd") Is DBNull.Value Then
                        vpsConfig.BddName = _dr.GetString("name_bdd")
                    Else
                        vpsConfig.BddName = Nothing
                    End If

                    If Not _dr("port_bdd") Is DBNull.Value Then
                        ' The port is read as a string, even though it is a number.
                        vpsConfig.BddPort = _dr.GetString("port_bdd")
                    Else
                        vpsConfig.BddPort = Nothing
                    End If

                End While

            End If

            Return vpsConfig

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one VPSUserConfigLight per row, with the same column mapping as
    ''' CreateSingleObjVPSUserConfigLight. A Nothing reader or zero rows give an empty list. An
    ''' exception at any row returns Nothing, and the objects already built are discarded.
    ''' </summary>
    Private Shared Function CreateListObjVPSUserConfigLight(_dr As MySqlDataReader) As List(Of VPSUserConfigLight)
        Try

            Dim lstInfosUserVPS As List(Of VPSUserConfigLight) = New List(Of VPSUserConfigLight)
            If Not _dr Is Nothing Then

                While _dr.Read

                    Dim vpsConfig As VPSUserConfigLight = New VPSUserConfigLight()
                    vpsConfig.IdConfigVPS = _dr.GetInt32("id")
                    vpsConfig.IdServeurVPS = _dr.GetInt16("id_serveur_vps")

                    If Not _dr("libelle_cbo") Is DBNull.Value Then
                        vpsConfig.LibelleCbo = _dr.GetString("libelle_cbo")
                    Else
                        vpsConfig.LibelleCbo = Nothing
                    End If

                    If Not _dr("serveur_adress") Is DBNull.Value Then
                        vpsConfig.BddHost = _dr.GetString("serveur_adress")
                    Else
                        vpsConfig.BddHost = ""
                    End If

                    If Not _dr("login_bdd") Is DBNull.Value Then
                        vpsConfig.BddLogin = _dr.GetString("login_bdd")
                    Else
                        vpsConfig.BddLogin = Nothing
                    End If

                    If Not _dr("password_bdd") Is DBNull.Value Then
                        vpsConfig.BddPassword = _dr.GetString("password_bdd")
                    Else
                        vpsConfig.BddPassword = Nothing
                    End If

                    If Not _dr("name_bdd") Is DBNull.Value Then
                        vpsConfig.BddName = _dr.GetString("name_bdd")
                    Else
                        vpsConfig.BddName = Nothing
                    End If

                    If Not _dr("port_bdd") Is DBNull.Value Then
                        vpsConfig.BddPort = _dr.GetString("port_bdd")
                    Else
                        vpsConfig.BddPort = Nothing
                    End If

                    ' The object is added only after all its columns have been read. A row that
                    ' fails partway is never in the list, and the Catch drops the whole list
                    ' anyway.
                    lstInfosUserVPS.Add(vpsConfig)

                End While

            End If

            Return lstInfosUserVPS

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps each row of the user_vps/serveur_vps join into a VPSUserConfig and returns them in
    ''' reader order, which keeps the ORDER BY of the calling query. A Nothing reader or zero rows
    ''' give an empty list. Exceptions are rethrown, so both lookups above wrap them into their own
    ''' error message instead of returning a partial list.
    ''' </summary>
    Private Shared Function CreateListObjVPSUserConfig(_dr As MySqlDataReader) As VPSUserConfigList
        Try

            Dim lstInfosUserVPS As VPSUserConfigList = New VPSUserConfigList()
            If Not _dr Is Nothing Then

                While _dr.Read

                    Dim vpsConfig As VPSUserConfig = New VPSUserConfig()
                    vpsConfig.IdVpsConfig = _dr.GetInt32("id")
                    vpsConfig.IdUserLogiciel = _dr.GetInt32("id_user_register")


                    If Not _dr("licence") Is DBNull.Value Then
                        vpsConfig.Licence = _dr.GetString("licence")
                    Else
                        vpsConfig.Licence = Nothing
                    End If
                    ' These two boolean flags are read without a DBNull check. A NULL in either
                    ' column raises an exception, which ends the whole mapping.
                    vpsConfig.EnAttentePaiement = _dr.GetBoolean("EN_ATTENTE_PAIE")
                    vpsConfig.EstNonRenouvelable = _dr.GetBoolean("EST_NON_RENOUVELABLE")

                    If Not _dr("email") Is DBNull.Value Then
                        vpsConfig.Email = _dr.GetString("email")
                    Else
                        vpsConfig.Email = Nothing
                    End If


                    ' ID_SERVEUR_VPS is the user-side foreign key and ID_SERVEUR is the joined
                    ' server's own key. Because of the INNER JOIN both hold the same value, and
                    ' both are read as Int16.
                    vpsConfig.IdServeurVPS = _dr.GetInt16("ID_SERVEUR_VPS")

                    ' The server fields are written through ServeurVPSUtiliser without creating it
                    ' here. This relies on the VPSUserConfig constructor providing that instance;
                    ' if it is Nothing, this line raises an exception.
                    vpsConfig.ServeurVPSUtiliser.IdServeurVPS = _dr.GetInt16("ID_SERVEUR")
                    vpsConfig.ServeurVPSUtiliser.OrdreAffichage = _dr.GetInt16("ORDRE_AFFICHAGE")
                    vpsConfig.ServeurVPSUtiliser.EstServeurSecours = _dr.GetBoolean("EST_SERVEUR_SECOURS")
                    vpsConfig.ServeurVPSUtiliser.EstServeurBaseGratuit = _dr.GetBoolean("EST_SERVEUR_BASE")
                    vpsConfig.ServeurVPSUtiliser.EstServeurDeTest = _dr.GetBoolean("EST_SERVEUR_TEST")
                    vpsConfig.ServeurVPSUtiliser.EstSelectionnable = _dr.GetBoolean("EST_SELECTIONNABLE")

                    If Not _dr("SERVEUR_ADRESS") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurAdress = _dr.GetString("SERVEUR_ADRESS")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurAdress = Nothing
                    End If

                    If Not _dr("SERVEUR_LOGIN") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddLogin = _dr.GetString("SERVEUR_LOGIN")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddLogin = Nothing
                    End If

                    If Not _dr("SERVEUR_PASSWORD") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPassword = _dr.GetString("SERVEUR_PASSWORD")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPassword = Nothing
                    End If

                    If Not _dr("SERVEUR_PORT") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPort = _dr.GetString("SERVEUR_PORT")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPort = Nothing
                    End If


                    ' The location and power ids are read as Int16 without a NULL check, while
                    ' their labels accept NULL and become Nothing.
                    vpsConfig.ServeurVPSUtiliser.IdLieuServeur = _dr.GetInt16("ID_LIEU")
                    If Not _dr("LIBELLE_LIEU") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibelleLieuServeur = _dr.GetString("LIBELLE_LIEU")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibelleLieuServeur = Nothing
                    End If

                    vpsConfig.ServeurVPSUtiliser.IdPuissance = _dr.GetInt16("ID_PUISSANCE")
                    If Not _dr("LIBELLE_PUISSANCE") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibellePuissance = _dr.GetString("LIBELLE_PUISSANCE")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibellePuissance = Nothing
                    End If

                    If Not _dr("LIBELLE_CBO") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibelleCboCompteVPSExistant = _dr.GetString("LIBELLE_CBO")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibelleCboCompteVPSExistant = Nothing
                    End If

                    If Not _dr("PROVIDER") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.Provider = _dr.GetString("PROVIDER")
                    Else
                        vpsConfig.ServeurVPSUtiliser.Provider = Nothing
                    End If

                    ' The prices are read as Decimal with no DBNull check, so a NULL price stops
                    ' the mapping with an exception.
                    vpsConfig.ServeurVPSUtiliser.PrixMois = _dr.GetDecimal("PRIX_MOIS")
                    vpsConfig.ServeurVPSUtiliser.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")

                    vpsConfig.ServeurVPSUtiliser.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")

                    If Not _dr("DESCRIPTIF") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        vpsConfig.ServeurVPSUtiliser.Descriptif = Nothing
                    End If

                    If Not _dr("CODE_BTN_PAYPAL") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.CodeBoutonPaypal = _dr.GetString("CODE_BTN_PAYPAL")
                    Else
                        vpsConfig.ServeurVPSUtiliser.CodeBoutonPaypal = Nothing
                    End If


                    ' These are the account's own database credentials from user_vps, stored
                    ' separately from the server-level SERVEUR_LOGIN and SERVEUR_PASSWORD read
                    ' above.
                    If Not _dr("login_bdd") Is DBNull.Value Then
                        vpsConfig.Login_bdd = _dr.GetString("login_bdd")
                    Else
                        vpsConfig.Login_bdd = Nothing
                    End If

                    If Not _dr("password_bdd") Is DBNull.Value Then
                        vpsConfig.Password_bdd = _dr.GetString("password_bdd")
                    Else
                        vpsConfig.Password_bdd = Nothing
                    End If

                    If Not _dr("name_bdd") Is DBNull.Value Then
                        vpsConfig.Name_bdd = _dr.GetString("name_bdd")
                    Else
                        vpsConfig.Name_bdd = Nothing
                    End If

                    If Not _dr("port_bdd") Is DBNull.Value Then
                        vpsConfig.Port_bdd = _dr.GetString("port_bdd")
                    Else
                        vpsConfig.Port_bdd = Nothing
                    End If


                    ' The backup server id is read as Int16 with no NULL check, so every row must
                    ' have a value in id_serveur_vps_secours.
                    vpsConfig.IdServeurSecoursVPS = _dr.GetInt16("id_serveur_vps_secours")

                    If Not _dr("login_bdd_secours") Is DBNull.Value Then
                        vpsConfig.LoginSecours_bdd = _dr.GetString("login_bdd_secours")
                    Else
                        vpsConfig.LoginSecours_bdd = Nothing
                    End If

                    If Not _dr("password_bdd_secours") Is DBNull.Value Then
                        vpsConfig.PasswordSecours_bdd = _dr.GetString("password_bdd_secours")
                    Else
                        vpsConfig.PasswordSecours_bdd = Nothing
                    End If

                    If Not _dr("name_bdd_secours") Is DBNull.Value Then
                        vpsConfig.NameSecours_bdd = _dr.GetString("name_bdd_secours")
                    Else
                        vpsConfig.NameSecours_bdd = Nothing
                    End If

                    If Not _dr("port_bdd_secours") Is DBNull.Value Then
                        vpsConfig.PortSecours_bdd = _dr.GetString("port_bdd_secours")
                    Else
                        vpsConfig.PortSecours_bdd = Nothing
                    End If

                    If Not _dr("date_inscription") Is DBNull.Value Then
                        ' GetMySqlDateTime returns the driver's MySqlDateTime type rather than a
                        ' DateTime. A NULL date sets the property to Nothing, which is that type's
                        ' default value, not an error.
                        vpsConfig.DateCreation = _dr.GetMySqlDateTime("date_inscription")
                    Else
                        vpsConfig.DateCreation = Nothing
                    End If

                    If Not _dr("date_expiration") Is DBNull.Value Then
                        vpsConfig.DateExpiration = _dr.GetMySqlDateTime("date_expiration")
                    Else
                        vpsConfig.DateExpiration = Nothing
                    End If

                    If Not _dr("date_envoi_licence") Is DBNull.Value Then
                        vpsConfig.DateEnvoiLicence = _dr.GetMySqlDateTime("date_envoi_licence")
                    Else
                        vpsConfig.DateEnvoiLicence = Nothing
                    End If

                    ' The email confirmation and deletion flags come from each row. With
                    ' _ajouteServeurTest set, rows of user 1 can therefore arrive with
                    ' compte_supprimer True.
                    vpsConfig.EmailConfirmee = _dr.GetBoolean("email_confirmee")

                    If Not _dr("remarque") Is DBNull.Value Then
                        vpsConfig.Remarque = _dr.GetString("remarque")
                    Else
                        vpsConfig.Remarque = Nothing
                    End If

                    vpsConfig.CompteSupprimer = _dr.GetBoolean("compte_supprimer")

                    If Not _dr("date_suppression") Is DBNull.Value Then
                        vpsConfig.DateSuppressionCompte = _dr.GetMySqlDateTime("date_suppression")
                    Else
                        vpsConfig.DateSuppressionCompte = Nothing
                    End If

                    lstInfosUserVPS.Add(vpsConfig)
                End While

            End If

            Return lstInfosUserVPS

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Uses the same column mapping as CreateListObjVPSUserConfig but writes every row into one
    ''' object created before the loop. The result therefore holds the last row's values. With a
    ''' Nothing reader or no rows it returns that default-constructed object rather than Nothing. An
    ''' exception returns Nothing, so Nothing here means a read error, not an empty result.
    ''' </summary>
    Private Shared Function CreateSingleObjVPSUserConfig(_dr As MySqlDataReader) As VPSUserConfig
        Try

            Dim vpsConfig As VPSUserConfig = New VPSUserConfig()
            If Not _dr Is Nothing Then

                While _dr.Read

                    ' The column names are spelled in upper case here, while the list mapper
                    ' spells some in lower case. Both must resolve to the same columns of the
                    ' joined result.
                    vpsConfig.IdVpsConfig = _dr.GetInt32("ID")
                    vpsConfig.IdUserLogiciel = _dr.GetInt32("ID_USER_REGISTER")

                    vpsConfig.EnAttentePaiement = _dr.GetBoolean("EN_ATTENTE_PAIE")
                    vpsConfig.EstNonRenouvelable = _dr.GetBoolean("EST_NON_RENOUVELABLE")

                    If Not _dr("LICENCE") Is DBNull.Value Then
                        vpsConfig.Licence = _dr.GetString("LICENCE")
                    Else
                        vpsConfig.Licence = Nothing
                    End If

                    If Not _dr("EMAIL") Is DBNull.Value Then
                        vpsConfig.Email = _dr.GetString("EMAIL")
                    Else
                        vpsConfig.Email = Nothing
                    End If


                    vpsConfig.IdServeurVPS = _dr.GetInt16("ID_SERVEUR_VPS")

                    vpsConfig.ServeurVPSUtiliser.IdServeurVPS = _dr.GetInt16("ID_SERVEUR")
                    vpsConfig.ServeurVPSUtiliser.OrdreAffichage = _dr.GetInt16("ORDRE_AFFICHAGE")
                    vpsConfig.ServeurVPSUtiliser.EstServeurSecours = _dr.GetBoolean("EST_SERVEUR_SECOURS")
                    vpsConfig.ServeurVPSUtiliser.EstServeurBaseGratuit = _dr.GetBoolean("EST_SERVEUR_BASE")
                    vpsConfig.ServeurVPSUtiliser.EstServeurDeTest = _dr.GetBoolean("EST_SERVEUR_TEST")
                    vpsConfig.ServeurVPSUtiliser.EstSelectionnable = _dr.GetBoolean("EST_SELECTIONNABLE")

                    If Not _dr("SERVEUR_ADRESS") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurAdress = _dr.GetString("SERVEUR_ADRESS")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurAdress = Nothing
                    End If

                    If Not _dr("SERVEUR_LOGIN") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddLogin = _dr.GetString("SERVEUR_LOGIN")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddLogin = Nothing
                    End If

                    If Not _dr("SERVEUR_PASSWORD") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPassword = _dr.GetString("SERVEUR_PASSWORD")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPassword = Nothing
                    End If

                    If Not _dr("SERVEUR_PORT") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPort = _dr.GetString("SERVEUR_PORT")
                    Else
                        vpsConfig.ServeurVPSUtiliser.ServeurBddPort = Nothing
                    End If


                    vpsConfig.ServeurVPSUtiliser.IdLieuServeur = _dr.GetInt16("ID_LIEU")
                    If Not _dr("LIBELLE_LIEU") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibelleLieuServeur = _dr.GetString("LIBELLE_LIEU")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibelleLieuServeur = Nothing
                    End If

                    vpsConfig.ServeurVPSUtiliser.IdPuissance = _dr.GetInt16("ID_PUISSANCE")
                    If Not _dr("LIBELLE_PUISSANCE") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibellePuissance = _dr.GetString("LIBELLE_PUISSANCE")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibellePuissance = Nothing
                    End If

                    If Not _dr("LIBELLE_CBO") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.LibelleCboCompteVPSExistant = _dr.GetString("LIBELLE_CBO")
                    Else
                        vpsConfig.ServeurVPSUtiliser.LibelleCboCompteVPSExistant = Nothing
                    End If

                    If Not _dr("PROVIDER") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.Provider = _dr.GetString("PROVIDER")
                    Else
                        vpsConfig.ServeurVPSUtiliser.Provider = Nothing
                    End If

                    vpsConfig.ServeurVPSUtiliser.PrixMois = _dr.GetDecimal("PRIX_MOIS")
                    vpsConfig.ServeurVPSUtiliser.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")

                    vpsConfig.ServeurVPSUtiliser.PrixAnnee = _dr.GetDecimal("PRIX_ANNEE")

                    If Not _dr("DESCRIPTIF") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.Descriptif = _dr.GetString("DESCRIPTIF")
                    Else
                        vpsConfig.ServeurVPSUtiliser.Descriptif = Nothing
                    End If

                    If Not _dr("CODE_BTN_PAYPAL") Is DBNull.Value Then
                        vpsConfig.ServeurVPSUtiliser.CodeBoutonPaypal = _dr.GetString("CODE_BTN_PAYPAL")
                    Else
                        vpsConfig.ServeurVPSUtiliser.CodeBoutonPaypal = Nothing
                    End If


                    If Not _dr("login_bdd") Is DBNull.Value Then
                        vpsConfig.Login_bdd = _dr.GetString("login_bdd")
                    Else
                        vpsConfig.Login_bdd = Nothing
                    End If

                    If Not _dr("password_bdd") Is DBNull.Value Then
                        vpsConfig.Password_bdd = _dr.GetString("password_bdd")
                    Else
                        vpsConfig.Password_bdd = Nothing
                    End If

                    If Not _dr("name_bdd") Is DBNull.Value Then
                        vpsConfig.Name_bdd = _dr.GetString("name_bdd")
                    Else
                        vpsConfig.Name_bdd = Nothing
                    End If

                    If Not _dr("port_bdd") Is DBNull.Value Then
                        vpsConfig.Port_bdd = _dr.GetString("port_bdd")
                    Else
                        vpsConfig.Port_bdd = Nothing
                    End If


                    ' This is read without a NULL check like the other Int16 ids. An exception
                    ' here makes the method return Nothing instead of the partly filled object.
                    vpsConfig.IdServeurSecoursVPS = _dr.GetInt16("id_serveur_vps_secours")

                    If Not _dr("login_bdd_secours") Is DBNull.Value Then
                        vpsConfig.LoginSecours_bdd = _dr.GetString("login_bdd_secours")
                    Else
                        vpsConfig.LoginSecours_bdd = Nothing
                    End If

                    If Not _dr("password_bdd_secours") Is DBNull.Value Then
                        vpsConfig.PasswordSecours_bdd = _dr.GetString("password_bdd_secours")
                    Else
                        vpsConfig.PasswordSecours_bdd = Nothing
                    End If

                    If Not _dr("name_bdd_secours") Is DBNull.Value Then
                        vpsConfig.NameSecours_bdd = _dr.GetString("name_bdd_secours")
                    Else
                        vpsConfig.NameSecours_bdd = Nothing
                    End If

                    If Not _dr("port_bdd_secours") Is DBNull.Value Then
                        vpsConfig.PortSecours_bdd = _dr.GetString("port_bdd_secours")
                    Else
                        vpsConfig.PortSecours_bdd = Nothing
                    End If

                    If Not _dr("date_inscription") Is DBNull.Value Then
                        vpsConfig.DateCreation = _dr.GetMySqlDateTime("date_inscription")
                    Else
                        vpsConfig.DateCreation = Nothing
                    End If

                    If Not _dr("date_expiration") Is DBNull.Value Then
                        vpsConfig.DateExpiration = _dr.GetMySqlDateTime("date_expiration")
                    Else
                        vpsConfig.DateExpiration = Nothing
                    End If

                    If Not _dr("date_envoi_licence") Is DBNull.Value Then
                        vpsConfig.DateEnvoiLicence = _dr.GetMySqlDateTime("date_envoi_licence")
                    Else
                        vpsConfig.DateEnvoiLicence = Nothing
                    End If

                    vpsConfig.EmailConfirmee = _dr.GetBoolean("email_confirmee")

                    If Not _dr("remarque") Is DBNull.Value Then
                        vpsConfig.Remarque = _dr.GetString("remarque")
                    Else
                        vpsConfig.Remarque = Nothing
                    End If

                    ' Each pass overwrites every property, so nothing from an earlier row survives
                    ' unless a later row leaves the loop by an exception.
                    vpsConfig.CompteSupprimer = _dr.GetBoolean("compte_supprimer")

                    If Not _dr("date_suppression") Is DBNull.Value Then
                        vpsConfig.DateSuppressionCompte = _dr.GetMySqlDateTime("date_suppression")
                    Else
                        vpsConfig.DateSuppressionCompte = Nothing
                    End If

                End While

            End If

            Return vpsConfig

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

End Class
