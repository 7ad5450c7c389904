Partial Public Class InstallerData

#Region "Member"

#End Region


#Region "CRUD VPS USER CONFIG"

    ''' <summary>
    ''' Cette procedure permet d'inserer en BDD le user VPS 
    ''' Return : id du compte vps si inserer si erreur -1
    ''' </summary>
    ''' <param name="_value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InsertVPSUserConfig(_value As CoreStd.VPSUserConfig) As Integer
        ' Inserts one user_vps row built from _value, stores the id the database assigned in
        ' _value.IdVpsConfig and returns it. It returns -1 only when the retry loop is given up.
        ' It throws a wrapped Exception on any other failure, including a Nothing
        ' ServeurVPSUtiliser or ServeurSecoursVPSUtiliser, whose IdServeurVPS is read with no
        ' check.
        Try
            ' boucle drives the retry loop: it is cleared at the top of each pass and set back to
            ' True only by a failed connection or a granted retry, so the loop ends as soon as a
            ' pass returns or the retry is refused.
            Dim boucle As Boolean = True

            While boucle

                boucle = False
                ' m_nbTentativeConnection is not a local, so every method here shares it. Each
                ' failed open adds one, and once it reaches m_nbTentativeConnectionMax the next
                ' pass calls DemandeRetryTestConnexionBdd instead of reconnecting; with a maximum
                ' of 3, three failed opens lead to that call on the fourth pass.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    ' Writes go through m_lstConnectionStringMasterWritable; conn is a shared
                    ' field, so the connection opened here is the same one the Finally block
                    ' closes.
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The insert names no columns, so the 23 values are matched to user_vps
                        ' columns by position: adding, removing or reordering a table column needs
                        ' the same change here, or the insert fails or fills the wrong columns.
                        Const requete As String = "insert into `user_vps` values " &
                                                      "(@id,@id_user_register,@en_attente_paie,@est_non_renouvelable, @licence," &
                                                      "@email,@id_serveur_vps,@login_bdd,@password_bdd,@port_bdd,@name_bdd,@id_serveur_vps_secours,@login_bdd_secours," &
                                                      " @password_bdd_secours,@port_bdd_secours,@name_bdd_secours,@date_inscription, " &
                                                      " @date_expiration,@date_envoi_licence,@email_confirmee," &
                                                      " @remarque,  @compte_supprimer,@date_suppression)"
                        cmd = CreateCommande(conn, requete)
                        ' @id is bound with no value; the database picks the id, which is read
                        ' back from the command after execution.
                        cmd.Parameters.AddWithValue("@id", Nothing)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@id_user_register", _value.IdUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@en_attente_paie", _value.EnAttentePaiement)
                        cmd.Parameters("@en_attente_paie").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@est_non_renouvelable", _value.EstNonRenouvelable)
                        cmd.Parameters("@est_non_renouvelable").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@licence", _value.Licence)
                        cmd.Parameters("@licence").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@email", _value.Email)
                        cmd.Parameters("@email").Direction = ParameterDirection.Input
                        ' ServeurVPSUtiliser and, further down, ServeurSecoursVPSUtiliser must
                        ' both be set; a Nothing server object throws here and reaches the caller
                        ' as the wrapped "Error insert UserVPS" exception.
                        cmd.Parameters.AddWithValue("@id_serveur_vps", _value.ServeurVPSUtiliser.IdServeurVPS)
                        cmd.Parameters("@id_serveur_vps").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@login_bdd", _value.Login_bdd)
                        cmd.Parameters("@login_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password_bdd", _value.Password_bdd)
                        cmd.Parameters("@password_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@port_bdd", _value.Port_bdd)
                        cmd.Parameters("@port_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@name_bdd", _value.Name_bdd)
                        cmd.Parameters("@name_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@id_serveur_vps_secours", _value.ServeurSecoursVPSUtiliser.IdServeurVPS)
                        cmd.Parameters("@id_serveur_vps_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@login_bdd_secours", _value.LoginSecours_bdd)
                        cmd.Parameters("@login_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password_bdd_secours", _value.PasswordSecours_bdd)
                        cmd.Parameters("@password_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@port_bdd_secours", _value.PortSecours_bdd)
                        cmd.Parameters("@port_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@name_bdd_secours", _value.NameSecours_bdd)
                        cmd.Parameters("@name_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_inscription", _value.DateCreation)
                        cmd.Parameters("@date_inscription").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_expiration", _value.DateExpiration)
                        cmd.Parameters("@date_expiration").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_envoi_licence", _value.DateEnvoiLicence)
                        cmd.Parameters("@date_envoi_licence").Direction = ParameterDirection.Input
                        ' email_confirmee is always written as False, whatever _value holds, so a
                        ' newly inserted account starts unconfirmed.
                        cmd.Parameters.AddWithValue("@email_confirmee", False)
                        cmd.Parameters("@email_confirmee").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@remarque", _value.Remarque)
                        cmd.Parameters("@remarque").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@compte_supprimer", _value.CompteSupprimer)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_suppression", _value.DateSuppressionCompte)
                        cmd.Parameters("@date_suppression").Direction = ParameterDirection.Input

                        ' The connection is checked again after the command is built; if it has
                        ' dropped, the counter grows and the next pass opens a fresh connection
                        ' and rebuilds the whole command.
                        If VerifyEtatConnexion(conn) Then
                            ' Resetting here means the counter only ever reflects consecutive
                            ' failed attempts, never ones from before a success.
                            m_nbTentativeConnection = 0
                            ' The insert runs through ExecuteSelectRequete and the returned reader
                            ' is closed before returning; the id comes from the command, not from
                            ' the reader.
                            dr = ExecuteSelectRequete(cmd)
                            ' The new id is the one the database assigned to this command's insert.
                            _value.IdVpsConfig = CInt(cmd.LastInsertedId)
                            boucle = False
                            CloseDataReader(dr)
                            FermeConnection(conn)
                            ' The Finally block still runs after this Return, resetting the
                            ' counter and calling FermeConnection on conn a second time.
                            Return _value.IdVpsConfig
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            boucle = True
                        End If
                    Else
                        ' Either InitialiseConnection returned Nothing or the connection is not
                        ' Open; the failure is counted and the next pass calls
                        ' InitialiseConnection again.
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    ' At the attempt limit, DemandeRetryTestConnexionBdd decides: True resets the
                    ' counter for a new series of attempts, False ends the loop and falls through
                    ' to the -1 return.
                    If DemandeRetryTestConnexionBdd() Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If
            End While

            ' -1 means no usable connection was obtained and DemandeRetryTestConnexionBdd returned
            ' False; no row was inserted.
            Return -1

        Catch ex As Exception
            ' Every exception is rethrown as a plain Exception carrying only the original message
            ' text, so callers can only catch Exception, not a provider-specific type.
            Throw New Exception("Error insert UserVPS to Database: " & ex.Message)

        Finally
            ' Finally runs on success, on -1 and on exception, so the shared counter always starts
            ' at 0 for the next call and conn is closed whichever way the method exits.
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try

    End Function
    ''' <summary>
    ''' Cette procedure permet de mettre à jour en bdd  
    ''' </summary>
    ''' <param name="_value"></param>
    ''' <returns>Nombre d'enregistrement inserer</returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateVPSUserConfig(_value As CoreStd.VPSUserConfig) As Integer
        ' Writes every column of the user_vps row whose id equals _value.IdVpsConfig and returns
        ' the row count reported by ExecuteNonQuery. retour keeps its initial -1 when the retry
        ' loop is given up, which lets callers tell that case apart from a count of 0.
        Dim retour As Integer = -1
        Try
            Dim boucle As Boolean = True

            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' Unlike the insert, this statement names each column, so it depends on
                        ' column names rather than their order; id appears only in the WHERE
                        ' clause and is never changed.
                        Const requete As String = "update  `user_vps` set " &
                                                 "`id_user_register` = @id_user_register,`en_attente_paie`= @en_attente_paie," &
                                                "`est_non_renouvelable` = @est_non_renouvelable, `licence` = @licence, `email` = @email,`id_serveur_vps` = @id_serveur_vps," &
                                                "`login_bdd` = @login_bdd, `password_bdd` = @password_bdd,`port_bdd` = @port_bdd,`name_bdd` = @name_bdd," &
                                                "`id_serveur_vps_secours` = @id_serveur_vps_secours, `login_bdd_secours` = @login_bdd_secours,`password_bdd_secours` = @password_bdd_secours,`port_bdd_secours` = @port_bdd_secours, `name_bdd_secours` = @name_bdd_secours," &
                                                "`date_inscription` = @date_inscription,`date_expiration` = @date_expiration,`date_envoi_licence` = @date_envoi_licence," &
                                                "`email_confirmee` = @email_confirmee,`remarque` = @remarque,`compte_supprimer` = @compte_supprimer,`date_suppression` = @date_suppression" &
                                                " where `id` = @id"
                        cmd = CreateCommande(conn, requete)
                        ' IdVpsConfig must hold the id that InsertVPSUserConfig stored; a value
                        ' that matches no row makes the update change nothing and return 0.
                        cmd.Parameters.AddWithValue("@id", _value.IdVpsConfig)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@id_user_register", _value.IdUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@en_attente_paie", _value.EnAttentePaiement)
                        cmd.Parameters("@en_attente_paie").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@est_non_renouvelable", _value.EstNonRenouvelable)
                        cmd.Parameters("@est_non_renouvelable").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@licence", _value.Licence)
                        cmd.Parameters("@licence").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@email", _value.Email)
                        cmd.Parameters("@email").Direction = ParameterDirection.Input
                        ' As in the insert, both server objects must be non-Nothing or the update
                        ' throws before any SQL runs.
                        cmd.Parameters.AddWithValue("@id_serveur_vps", _value.ServeurVPSUtiliser.IdServeurVPS)
                        cmd.Parameters("@id_serveur_vps").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@login_bdd", _value.Login_bdd)
                        cmd.Parameters("@login_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password_bdd", _value.Password_bdd)
                        cmd.Parameters("@password_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@port_bdd", _value.Port_bdd)
                        cmd.Parameters("@port_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@name_bdd", _value.Name_bdd)
                        cmd.Parameters("@name_bdd").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@id_serveur_vps_secours", _value.ServeurSecoursVPSUtiliser.IdServeurVPS)
                        cmd.Parameters("@id_serveur_vps_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@login_bdd_secours", _value.LoginSecours_bdd)
                        cmd.Parameters("@login_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password_bdd_secours", _value.PasswordSecours_bdd)
                        cmd.Parameters("@password_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@port_bdd_secours", _value.PortSecours_bdd)
                        cmd.Parameters("@port_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@name_bdd_secours", _value.NameSecours_bdd)
                        cmd.Parameters("@name_bdd_secours").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_inscription", _value.DateCreation)
                        cmd.Parameters("@date_inscription").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_expiration", _value.DateExpiration)
                        cmd.Parameters("@date_expiration").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_envoi_licence", _value.DateEnvoiLicence)
                        cmd.Parameters("@date_envoi_licence").Direction = ParameterDirection.Input
                        ' email_confirmee is forced to False on every update as well, so saving an
                        ' account through this method clears any confirmed state held in the
                        ' table.
                        cmd.Parameters.AddWithValue("@email_confirmee", False)
                        cmd.Parameters("@email_confirmee").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@remarque", _value.Remarque)
                        cmd.Parameters("@remarque").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@compte_supprimer", _value.CompteSupprimer)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@date_suppression", _value.DateSuppressionCompte)
                        cmd.Parameters("@date_suppression").Direction = ParameterDirection.Input
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0

                            ' The connection is left open here; the Finally block closes it after
                            ' the Return.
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

            ' Reached only after DemandeRetryTestConnexionBdd returned False, so retour is still
            ' -1.
            Return retour

        Catch ex As Exception
            ' The same wrapping as in the insert: only the message text of the original exception
            ' is kept.
            Throw New Exception("Error update UserVPS to Database: " & ex.Message)

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' cette procedure permet de supprimer  un objet de la base de donnees 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteVPSUserConfig(_value As CoreStd.VPSUserConfig) As Integer

        ' Deletes the user_vps row whose id equals _value.IdVpsConfig and returns the affected row
        ' count; no other field of _value is read. The database and remote account created for the
        ' client are not touched here.
        Try
            Dim boucle As Boolean = True

            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' MySQL column names are not case sensitive, so `ID` matches the same id
                        ' column that the update filters on.
                        Const requete As String = "DELETE FROM `user_vps` WHERE `ID` = @ID "
                        cmd = CreateCommande(conn, requete)
                        cmd.Parameters.AddWithValue("@ID", _value.IdVpsConfig)
                        cmd.Parameters("@ID").Direction = ParameterDirection.Input
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            Dim resultat = cmd.ExecuteNonQuery()
                            boucle = False

                            Return resultat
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

            ' Nothing converts to 0 in an Integer function, so a given-up retry loop returns 0,
            ' the same value as a delete that matched no row.
            Return Nothing

        Catch ex As Exception
            ' Unlike the insert and update, this message uses ex.ToString(), so it includes the
            ' original exception type and stack trace as well as the message.
            Throw New Exception("Error request delete to Database: " & ex.ToString())
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

#End Region

#Region "Creation new BDD USER VPS"

    Public Shared Function CreateBddNewUserVPS(_vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Sets up the client database on the server in ServeurVPSUtiliser: it connects with that
        ' server's administrative account, creates the database, then creates the client's remote
        ' account. It returns True only if both steps ran. Any exception, including those rethrown
        ' by the two helpers or a failed password decryption, is swallowed and becomes False.
        Try
            ' The server's administrative password is kept encrypted on the server object and is
            ' decrypted only to build this connection string.
            Dim crypto As New galrarix.soltetia.CoreStd.CryptoTools
            ' The string names no database, so the batch in CreatedatabaseVPSUser picks one with
            ' USE. Allow User Variables lets SQL use @ names without the provider treating them as
            ' parameters, and default command timeout limits each command to 20 seconds.
            Dim _connectionString = "server=" + _vpsConf.ServeurVPSUtiliser.ServeurAdress + ";user id=" + _vpsConf.ServeurVPSUtiliser.ServeurBddLogin + ";password=" + crypto.decryptString(_vpsConf.ServeurVPSUtiliser.ServeurBddPassword) + ";port=" + _vpsConf.ServeurVPSUtiliser.ServeurBddPort + ";" +
                "Allow User Variables=true;default command timeout=20;SslMode=none;"
            Dim databaseCreate As Boolean = True
            'création base de données 
            databaseCreate = CreatedatabaseVPSUser(_connectionString, _vpsConf)
            ' The remote account is created only after the database exists, because the MySQL 8
            ' path of CreateRemoteUserForVPSBdd begins with USE on that database.
            If databaseCreate = True Then
                'creation remote user 
                databaseCreate = CreateRemoteUserForVPSBdd(_connectionString, _vpsConf)
            End If
            Return databaseCreate
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Cette operation permet de create BDD mysql spécifique au client VPS
    ''' return True si creation ok False en cas d'erreur 
    ''' </summary>
    ''' <param name="_connectionString"></param>
    Private Shared Function CreatedatabaseVPSUser(_connectionString As String, _vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Recreates the database named by Name_bdd from scratch, with a single
        ' parametrage_installer table holding one row, all sent as one multi-statement command. It
        ' returns True once the command has run, False if the retry loop is given up, and throws a
        ' wrapped Exception if the SQL fails.
        Try
            Dim boucle As Boolean = True
            Dim TraitemensEffectuer As Boolean = False
            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    ' Unlike the CRUD methods, this connects with the administrative connection
                    ' string built by the caller, not the master writable list.
                    conn = InitialiseConnection(_connectionString, False, True)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        Dim requete As New System.Text.StringBuilder
                        ' DROP DATABASE runs first, so calling this for a name that already exists
                        ' destroys that database and all its data before recreating it empty.
                        ' Backticks inside the name are doubled to keep it one quoted identifier:
                        ' a name a`b is sent as `a``b`.
                        requete.Append("DROP DATABASE IF EXISTS `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        requete.Append("CREATE DATABASE IF NOT EXISTS `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        ' USE makes the table statements that follow apply to the new database
                        ' rather than to whatever schema the connection was on.
                        requete.Append("USE `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        'table paramtrage installer
                        requete.Append("DROP TABLE IF EXISTS `parametrage_installer`;")
                        requete.AppendLine()
                        requete.Append("CREATE TABLE IF NOT EXISTS `parametrage_installer` (`ID_PARAM` int(10) NOT NULL,`VERSION_SQL` varchar(50) COLLATE latin1_general_ci NOT NULL,")
                        requete.Append("PRIMARY KEY (`ID_PARAM`)) ENGINE=InnoDB DEFAULT CHARSET=latin1 COLLATE=latin1_general_ci;")
                        requete.AppendLine()
                        requete.Append("INSERT INTO `parametrage_installer` (`ID_PARAM`, `VERSION_SQL`) VALUES (1, '99');")

                        ' The whole batch is one command text, so a failure in any of its
                        ' statements reaches this method as a single exception from
                        ' ExecuteNonQuery.
                        cmd = CreateCommande(conn, requete.ToString)

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0

                            'Si la connexion est ouverte  
                            cmd.ExecuteNonQuery()
                            boucle = False
                            ' TraitemensEffectuer stays False unless this line is reached, so a
                            ' False return only ever means the retry loop was given up.
                            TraitemensEffectuer = True
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1

                            boucle = True
                        End If
                    Else

                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If

            End While

            Return TraitemensEffectuer
        Catch ex As Exception
            Throw New Exception("Erreur lors de la creation bdd new user" + ex.Message.ToString)
        Finally
            ' Resetting the shared counter here lets CreateRemoteUserForVPSBdd, which
            ' CreateBddNewUserVPS calls next, start its own attempts from 0.
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' cette operation impoortante permet de créer le user distant avec tous les droits 
    ''' C'est un user spécifique pour le client avec tous les droits sur leur base
    ''' </summary>
    ''' <param name="_connectionString"></param>
    ''' <returns></returns>
    Private Shared Function CreateRemoteUserForVPSBdd(_connectionString As String, _vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Creates the client's account, reachable from any host ('%'), with all privileges and the
        ' grant option on the client database. The SQL depends on the server's main version,
        ' because from MySQL 8 on GRANT no longer creates accounts.
        Try
            Dim boucle As Boolean = True
            Dim TraitemensEffectuer As Boolean = False
            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(_connectionString, False, True)

                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The version is read over the same connection before the SQL is built; a
                        ' main version of 8 or more takes the first branch, and one of 5 takes the
                        ' second.
                        Dim strVersion As String = Get_MySQL_Version(conn)

                        Dim requete As String = ""
                        'extraction version 
                        If ExtraitMain_MySQLVersion(strVersion) >= 8 Then
                            ' The 8+ path sends three statements in one command: select the
                            ' database, CREATE USER with the password, then GRANT. CREATE USER has
                            ' no IF NOT EXISTS, so running it again for a login that already
                            ' exists raises an error, which the Catch wraps and
                            ' CreateBddNewUserVPS turns into False.
                            Dim requeteOne As String = "USE `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`;"
                            ' EscapeString escapes quotes and backslashes so that the login and
                            ' password stay inside their quoted literals. If(..., "") turns a
                            ' Nothing login or password into an empty string instead of failing.
                            Dim requeteTwo As String = "CREATE USER '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.Login_bdd, "")) + "'@'%' IDENTIFIED BY '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.Password_bdd, "")) + "';"
                            ' GRANT names the account without a host; MySQL reads that as '%', the
                            ' same account that CREATE USER has just made.
                            Dim requeteThree As String = "GRANT ALL ON `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`.* TO '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.Login_bdd, "")) + "' WITH GRANT OPTION;"
                            requete = requeteOne + requeteTwo + requeteThree
                        Else
                            ' Before MySQL 8, this single GRANT with IDENTIFIED BY both creates
                            ' the account if it is missing and sets its password.
                            requete = "GRANT ALL PRIVILEGES ON `" + Replace(_vpsConf.Name_bdd, "`", "``") + "`.* TO '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.Login_bdd, "")) + "'@'%' IDENTIFIED BY '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.Password_bdd, "")) + "' WITH GRANT OPTION; "
                        End If


                        cmd = CreateCommande(conn, requete)

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0

                            'Si la connexion est ouverte  
                            cmd.ExecuteNonQuery()
                            boucle = False
                            TraitemensEffectuer = True
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1

                            boucle = True
                        End If
                    Else

                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If

            End While

            ' True only when the SQL ran; False only when DemandeRetryTestConnexionBdd refused
            ' another series of attempts.
            Return TraitemensEffectuer
        Catch ex As Exception
            Throw New Exception("Erreur lors creation utilisateur distant bdd vps " + ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "CREATION NOUVELLE BDD SECOURS"

    Public Shared Function CreateBddNewUserVPS_Secours(_vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Follows the same flow as CreateBddNewUserVPS, except that the database and account come
        ' from NameSecours_bdd, LoginSecours_bdd and PasswordSecours_bdd; exceptions are likewise
        ' turned into False.
        Try
            Dim crypto As New galrarix.soltetia.CoreStd.CryptoTools
            Dim _connectionString = "server=" + _vpsConf.ServeurVPSUtiliser.ServeurAdress + ";user id=" + _vpsConf.ServeurVPSUtiliser.ServeurBddLogin + ";password=" + crypto.decryptString(_vpsConf.ServeurVPSUtiliser.ServeurBddPassword) + ";port=" + _vpsConf.ServeurVPSUtiliser.ServeurBddPort + ";" +
                "Allow User Variables=true;default command timeout=20;SslMode=none;"
            Dim databaseCreate As Boolean = True
            'création base de données 
            databaseCreate = CreatedatabaseVPSUser_Secours(_connectionString, _vpsConf)
            If databaseCreate = True Then
                'creation remote user 
                databaseCreate = CreateRemoteUserForVPSBdd_Secours(_connectionString, _vpsConf)
            End If
            Return databaseCreate

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Cette operation permet de create BDD mysql spécifique au client VPS
    ''' return True si creation ok False en cas d'erreur 
    ''' </summary>
    ''' <param name="_connectionString"></param>
    Private Shared Function CreatedatabaseVPSUser_Secours(_connectionString As String, _vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Works like CreatedatabaseVPSUser, but drops and recreates the database named
        ' NameSecours_bdd. When both databases are created over the same connection string, the
        ' two names must differ, or this call wipes the database made by the first.
        Try
            Dim boucle As Boolean = True
            Dim TraitemensEffectuer As Boolean = False
            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(_connectionString, False, True)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        Dim requete As New System.Text.StringBuilder
                        ' NameSecours_bdd gets the same backtick doubling in all three statements
                        ' that use it.
                        requete.Append("DROP DATABASE IF EXISTS `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        requete.Append("CREATE DATABASE IF NOT EXISTS `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        requete.Append("USE `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`;")
                        requete.AppendLine()
                        'table paramtrage installer
                        requete.Append("DROP TABLE IF EXISTS `parametrage_installer`;")
                        requete.AppendLine()
                        requete.Append("CREATE TABLE IF NOT EXISTS `parametrage_installer` (`ID_PARAM` int(10) NOT NULL,`VERSION_SQL` varchar(50) COLLATE latin1_general_ci NOT NULL,")
                        requete.Append("PRIMARY KEY (`ID_PARAM`)) ENGINE=InnoDB DEFAULT CHARSET=latin1 COLLATE=latin1_general_ci;")
                        requete.AppendLine()
                        requete.Append("INSERT INTO `parametrage_installer` (`ID_PARAM`, `VERSION_SQL`) VALUES (1, '99');")

                        cmd = CreateCommande(conn, requete.ToString)

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0

                            'Si la connexion est ouverte  
                            cmd.ExecuteNonQuery()
                            boucle = False
                            TraitemensEffectuer = True
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1

                            boucle = True
                        End If
                    Else

                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If

            End While

            Return TraitemensEffectuer
        Catch ex As Exception
            Throw New Exception("Erreur lors de la creation bdd new user" + ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' cette operation impoortante permet de créer le user distant avec tous les droits 
    ''' C'est un user spécifique pour le client avec tous les droits sur leur base
    ''' </summary>
    ''' <param name="_connectionString"></param>
    ''' <returns></returns>
    Private Shared Function CreateRemoteUserForVPSBdd_Secours(_connectionString As String, _vpsConf As CoreStd.VPSUserConfig) As Boolean
        ' Uses the same version split as CreateRemoteUserForVPSBdd, applied to LoginSecours_bdd
        ' and PasswordSecours_bdd on the NameSecours_bdd database. On the MySQL 8 path, a secours
        ' login equal to an existing account on that server makes CREATE USER fail.
        Try
            Dim boucle As Boolean = True
            Dim TraitemensEffectuer As Boolean = False
            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(_connectionString, False, True)

                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        Dim strVersion As String = Get_MySQL_Version(conn)

                        Dim requete As String = ""
                        'extraction version 
                        If ExtraitMain_MySQLVersion(strVersion) >= 8 Then
                            Dim requeteOne As String = "USE `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`;"
                            ' The same escaping and Nothing-to-empty handling as the primary
                            ' account, here on the secours login and password.
                            Dim requeteTwo As String = "CREATE USER '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.LoginSecours_bdd, "")) + "'@'%' IDENTIFIED BY '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.PasswordSecours_bdd, "")) + "';"
                            Dim requeteThree As String = "GRANT ALL ON `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`.* TO '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.LoginSecours_bdd, "")) + "' WITH GRANT OPTION;"
                            requete = requeteOne + requeteTwo + requeteThree
                        Else
                            requete = "GRANT ALL PRIVILEGES ON `" + Replace(_vpsConf.NameSecours_bdd, "`", "``") + "`.* TO '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.LoginSecours_bdd, "")) + "'@'%' IDENTIFIED BY '" + MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(_vpsConf.PasswordSecours_bdd, "")) + "' WITH GRANT OPTION; "
                        End If


                        cmd = CreateCommande(conn, requete)

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0

                            'Si la connexion est ouverte  
                            cmd.ExecuteNonQuery()
                            boucle = False
                            TraitemensEffectuer = True
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1

                            boucle = True
                        End If
                    Else

                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If

            End While

            Return TraitemensEffectuer
        Catch ex As Exception
            Throw New Exception("Erreur lors creation utilisateur distant bdd vps " + ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function
#End Region

#Region "Server VPS HOSTER LIST "
    ''' <summary>
    ''' cette procedure permet de recuperer l'adresse sur laquel nous hebergons notre serveur vps 
    ''' (admin vps illimite , secours vps otd, master vps jimdo )
    ''' </summary>
    ''' <param name="_uniquementServeurSelectionnable"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetServeurVPSList(Optional _uniquementServeurSelectionnable As Boolean = False) As CoreStd.VPSHostList
        ' Reads serveur_vps rows, optionally only the selectable ones, in ORDRE_AFFICHAGE order,
        ' and maps them through CreateListObjServeurVps into a VPSHostList. It returns Nothing
        ' when the retry loop is given up, so callers must check for Nothing and not only for an
        ' empty list.
        Try
            Dim boucle As Boolean = True

            While boucle

                boucle = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' Sql is a shared field, not a local, and is rebuilt from its start on
                        ' every pass of the loop.
                        Sql = "SELECT * FROM `serveur_vps`"

                        If _uniquementServeurSelectionnable Then
                            ' Concatenating the Boolean True adds the text "True", which MySQL
                            ' reads as 1; with the filter on, the query is SELECT * FROM
                            ' `serveur_vps` WHERE EST_SELECTIONNABLE = True ORDER BY
                            ' ORDRE_AFFICHAGE.
                            Sql &= " WHERE EST_SELECTIONNABLE = " & True
                        End If
                        Sql &= " ORDER BY ORDRE_AFFICHAGE"

                        cmd = CreateCommande(conn, Sql)

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            ' The empty list created here is replaced by the result of
                            ' CreateListObjServeurVps; that mapping reads from dr, so the reader
                            ' is closed only after the list is built.
                            Dim _liste As New CoreStd.VPSHostList
                            dr = ExecuteSelectRequete(cmd)
                            _liste = CreateListObjServeurVps(dr)
                            boucle = False
                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _liste
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1

                            boucle = True
                        End If
                    Else

                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        boucle = True
                    End If
                Else
                    If DemandeRetryTestConnexionBdd() = True Then
                        boucle = True
                        m_nbTentativeConnection = 0
                    Else
                        boucle = False
                    End If
                End If

            End While
            ' Nothing, not an empty VPSHostList, signals that DemandeRetryTestConnexionBdd
            ' returned False.
            Return Nothing

        Catch ex As Exception
            ' Like the other methods, only the original message text is carried in the rethrown
            ' Exception.
            Throw New Exception("Error getServeurList to Database: " & ex.Message)
        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)
        End Try
    End Function

#End Region

End Class
