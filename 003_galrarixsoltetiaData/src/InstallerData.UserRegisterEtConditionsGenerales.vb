Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.IO
Imports System.Text
Imports galrarix.soltetia.CoreStd

Partial Public Class InstallerData

#Region "Declarations"

#End Region

#Region "GET"
    ''' <summary>
    ''' Returns True when at least one registered account, deleted or not, has a principal email
    ''' equal to the argument. Unlike the lookups further down, this query has no compte_supprimer
    ''' filter. The answer depends on CreateSingleObjUserRegister producing an object with a
    ''' positive IdUserRegister only after it has read a row.
    ''' </summary>
    Public Shared Function VerifieDoublonEmail(_email As String) As Boolean
        Dim sql As String = "SELECT * FROM `user_register`"
        sql &= " LEFT OUTER JOIN `user_licence` ON `user_licence`.`id_user_register` = `user_register`.`id`"
        ' The column is upper-cased inside the query, but the parameter is bound exactly as
        ' received, so the comparison uses whatever casing the caller supplies.
        sql &= " WHERE UPPER(`email_principal`) = @email_principal"
        sql &= ";"
        ' This object stays the result if the loop ends without running the query, for example
        ' when the user declines the retry, so the method then answers from this unfilled
        ' instance.
        Dim objUserRegister As New UserRegister
        Try
            ' This retry loop is shared by every lookup in this region. Each pass clears bRetry,
            ' and only a failure path sets it again. While the attempt counter is below its
            ' maximum, a connection is opened. A null or closed connection, or a failed state
            ' check, adds one to the counter and loops. Once the counter reaches the maximum, the
            ' user is asked whether to retry: yes resets the counter to zero, no ends the loop.
            Dim bRetry As Boolean = True
            While bRetry
                bRetry = False
                ' m_nbTentativeConnection is a class-level counter, so it carries over between
                ' calls. If an earlier call ended with the user declining, the counter is still at
                ' the maximum and this call goes straight to the prompt. Example with a maximum of
                ' 3 and a database that never answers: the passes at 0, 1 and 2 each fail and
                ' increment, and the fourth pass sees 3 and asks.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    ' conn, cmd and dr are class-level fields, not locals. The Finally block
                    ' closes whatever conn holds when the method leaves, whichever branch set it.
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, sql)
                        cmd.Parameters.AddWithValue("@email_principal", _email)
                        cmd.Parameters("@email_principal").Direction = ParameterDirection.Input
                        ' The connection state is checked again after the command is built.
                        ' Success resets the counter to zero, so later calls start with the full
                        ' number of attempts.
                        If ModuleConnectManager.VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' The mapper consumes every row of the reader. The reader is closed
                            ' right after, and the connection is closed in Finally.
                            objUserRegister = CreateSingleObjUserRegister(dr)
                            bRetry = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            bRetry = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        bRetry = True
                    End If
                Else
                    ' Reached only when the counter has hit the maximum. The prompt decides
                    ' between a fresh round of attempts and giving up with the unfilled object.
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        bRetry = True
                        m_nbTentativeConnection = 0
                    Else
                        bRetry = False
                    End If
                End If
            End While
            ' The mapper returns Nothing when it hits an exception. Both that case and an object
            ' without a positive id count as no duplicate.
            If Not objUserRegister Is Nothing AndAlso objUserRegister.IdUserRegister > 0 Then
                'renvoit true si y a un doublon
                Return True
            Else
                Return False
            End If
        Catch ex As MySqlException
            ' Only MySqlException is rewrapped, keeping its message but not the original exception
            ' object. Other exceptions pass through unchanged, and the connection is still closed
            ' by Finally.
            Throw New Exception("Error VerifieDoublonEmail to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as VerifieDoublonEmail, but it matches the upper-cased login column. Accounts
    ''' flagged as deleted also match, so their logins still report as taken.
    ''' </summary>
    Public Shared Function VerifieDoublonLogin(_login As String) As Boolean
        Dim sql As String = "SELECT * FROM `user_register`"
        sql &= " LEFT OUTER JOIN `user_licence` ON `user_licence`.`id_user_register` = `user_register`.`id`"
        sql &= " WHERE UPPER(`login`) = @login"
        sql &= ";"
        Dim objUserRegister As New UserRegister
        Try
            Dim bRetry As Boolean = True
            While bRetry
                bRetry = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, sql)
                        cmd.Parameters.AddWithValue("@login", _login)
                        cmd.Parameters("@login").Direction = ParameterDirection.Input
                        If ModuleConnectManager.VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' A row read means IdUserRegister is filled from the id column, which
                            ' is what makes the check below return True.
                            objUserRegister = CreateSingleObjUserRegister(dr)
                            bRetry = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            bRetry = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        bRetry = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        bRetry = True
                        m_nbTentativeConnection = 0
                    Else
                        bRetry = False
                    End If
                End If
            End While
            If Not objUserRegister Is Nothing AndAlso objUserRegister.IdUserRegister > 0 Then
                'renvoit true si y a un doublon
                Return True
            Else
                Return False
            End If
        Catch ex As MySqlException
            Throw New Exception("Error VerifieDoublonLogin to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    Public Shared Function GetUserRegisterInVpsByIdOrMail(_IdUserRegister As Integer, _MailUserRegister As String, _Password As String) As UserRegister
        Dim sql As String = "SELECT * FROM `user_register`"
        sql &= " LEFT OUTER JOIN `user_licence` ON `user_licence`.`id_user_register` = `user_register`.`id`"
        Dim sqlWhere As String = ""
        ' The deletion filter is always present, so each optional criterion can safely begin with
        ' AND.
        sqlWhere &= " WHERE `compte_supprimer` = @compte_supprimer "
        If _IdUserRegister > 0 Then
            sqlWhere &= " AND `id` = @id "
        End If
        If _MailUserRegister <> "" Then
            sqlWhere &= " AND `email_principal` = @email_principal "
        End If
        If _Password <> "" Then
            sqlWhere &= " AND `password` = @password "
        End If
        sql &= sqlWhere
        sql &= ";"
        Dim objUserRegister As New UserRegister
        Try
            Dim bRetry As Boolean = True
            While bRetry
                bRetry = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, sql)
                        ' All four parameters are bound every time, whichever clauses were
                        ' appended. Those not referenced in the SQL text play no part in the
                        ' result.
                        cmd.Parameters.AddWithValue("@id", _IdUserRegister)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@email_principal", _MailUserRegister)
                        cmd.Parameters("@email_principal").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password", _Password)
                        cmd.Parameters("@password").Direction = ParameterDirection.Input
                        If ModuleConnectManager.VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            objUserRegister = CreateSingleObjUserRegister(dr)
                            bRetry = False
                            ModuleConnectManager.CloseDataReader(dr)
                            ' The connection is closed here as well as in Finally, so on the
                            ' success path of this method FermeConnection runs twice.
                            ModuleConnectManager.FermeConnection(conn)
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            bRetry = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        bRetry = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        bRetry = True
                        m_nbTentativeConnection = 0
                    Else
                        bRetry = False
                    End If
                End If
            End While
            ' With no matching row this is the unfilled UserRegister created above. After a
            ' mapping error it is Nothing, so callers must handle both cases.
            Return objUserRegister
        Catch ex As MySqlException
            Throw New Exception(ex.Message.ToString)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Authenticates a non-deleted account from one identifier that may be its login, its principal
    ''' email or its id, together with the password. Each of the three alternatives requires the
    ''' password to match as well. If the identifier matches several accounts through different
    ''' columns, every row is read and the last one wins.
    ''' </summary>
    Public Shared Function GetUserRegisterInVpsByIdOrMailOrLogin(_IdUserOrMail As String, _Password As String) As UserRegister
        Dim sql As String = "SELECT * FROM `user_register`"
        sql &= " LEFT OUTER JOIN `user_licence` ON `user_licence`.`id_user_register` = `user_register`.`id`"
        Dim sqlWhere As String = ""
        sqlWhere &= " WHERE `compte_supprimer` = @compte_supprimer "
        sqlWhere &= " AND (( `login` = @identifiant AND `password` = @password )"
        sqlWhere &= " OR ( `email_principal` = @identifiant AND `password` = @password )"
        ' The numeric id column is compared with the same string parameter used for login and
        ' email, so a text such as 42 can match the account whose id is 42 through MySQL's usual
        ' string-to-number comparison.
        sqlWhere &= " OR ( `id` = @identifiant AND `password` = @password ))"
        sql &= sqlWhere
        sql &= ";"
        Dim objUserRegister As New UserRegister
        Try
            Dim bRetry As Boolean = True
            While bRetry
                bRetry = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, sql)
                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password", _Password)
                        cmd.Parameters("@password").Direction = ParameterDirection.Input
                        ' @identifiant appears three times in the SQL text but is bound once. The
                        ' connector substitutes the same value at each occurrence.
                        cmd.Parameters.AddWithValue("@identifiant", _IdUserOrMail)
                        cmd.Parameters("@identifiant").Direction = ParameterDirection.Input
                        If ModuleConnectManager.VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            objUserRegister = CreateSingleObjUserRegister(dr)
                            bRetry = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            bRetry = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        bRetry = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        bRetry = True
                        m_nbTentativeConnection = 0
                    Else
                        bRetry = False
                    End If
                End If
            End While
            ' There are three possible outcomes: a filled object, the unfilled one when no row was
            ' read or no attempt ran, or Nothing after a mapping error.
            Return objUserRegister
        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
    ''' <summary>
    ''' Finds the non-deleted account whose API key and API password both equal the arguments. It
    ''' reuses the same retry loop and mapper, so the returned object also carries the licence
    ''' fields from the joined user_licence row.
    ''' </summary>
    Public Shared Function GetUserRegisterByApiKey(_apiKey As String, _apiPassword As String) As UserRegister
        Dim sql As String = "SELECT * FROM `user_register`"
        sql &= " LEFT OUTER JOIN `user_licence` ON `user_licence`.`id_user_register` = `user_register`.`id`"
        Dim sqlWhere As String = ""
        sqlWhere &= " WHERE `compte_supprimer` = @compte_supprimer "
        sqlWhere &= " AND  `cle_api` = @cle_api "
        sqlWhere &= " AND  `password_api` = @password_api "
        sql &= sqlWhere
        sql &= ";"
        Dim objUserRegister As New UserRegister
        Try
            Dim bRetry As Boolean = True
            While bRetry
                bRetry = False
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then
                        cmd = ModuleConnectManager.CreateCommande(conn, sql)
                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@cle_api", _apiKey)
                        cmd.Parameters("@cle_api").Direction = ParameterDirection.Input
                        cmd.Parameters.AddWithValue("@password_api", _apiPassword)
                        cmd.Parameters("@password_api").Direction = ParameterDirection.Input
                        If ModuleConnectManager.VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            objUserRegister = CreateSingleObjUserRegister(dr)
                            bRetry = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            bRetry = True
                        End If
                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        bRetry = True
                    End If
                Else
                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then
                        bRetry = True
                        m_nbTentativeConnection = 0
                    Else
                        bRetry = False
                    End If
                End If
            End While
            Return objUserRegister
        Catch ex As MySqlException
            Throw New Exception("Error getLocationList to Database: " & ex.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region


#Region "CREATE"
    ''' <summary>
    ''' Maps a reader over user_register joined to user_licence into one UserRegister. Each Read
    ''' overwrites the same object, so with several rows only the last survives, and with none the
    ''' freshly constructed object comes back untouched. Any exception during mapping is swallowed
    ''' and Nothing is returned; examples are a missing column or a NULL in a column read without a
    ''' DBNull check.
    ''' </summary>
    Private Shared Function CreateSingleObjUserRegister(_dr As MySqlDataReader) As UserRegister
        Try
            Dim sing As New UserRegister
            ' A Nothing reader also yields the untouched object rather than Nothing.
            If Not _dr Is Nothing Then
                While _dr.Read
                    ' id, statut, civilite, est_user_valide, nb_connexion and compte_supprimer are
                    ' read without a DBNull check. A NULL in any of these six throws, and the
                    ' whole method then returns Nothing.
                    sing.IdUserRegister = _dr.GetInt32("id")
                    sing.StatutUser = _dr.GetInt16("statut")
                    ' Nullable text columns map to Nothing when NULL, which keeps a value that was
                    ' never set apart from an empty string.
                    If Not _dr("login") Is DBNull.Value Then
                        sing.Login = _dr.GetString("login")
                    Else
                        sing.Login = Nothing
                    End If
                    If Not _dr("password") Is DBNull.Value Then
                        sing.Password = _dr.GetString("password")
                    Else
                        sing.Password = Nothing
                    End If
                    If Not _dr("raison_social") Is DBNull.Value Then
                        sing.RaisonSocial = _dr.GetString("raison_social")
                    Else
                        sing.RaisonSocial = Nothing
                    End If
                    If Not _dr("siret") Is DBNull.Value Then
                        sing.SIRET = _dr.GetString("siret")
                    Else
                        sing.SIRET = Nothing
                    End If
                    If Not _dr("nom") Is DBNull.Value Then
                        sing.Nom = _dr.GetString("nom")
                    Else
                        sing.Nom = Nothing
                    End If
                    If Not _dr("prenom") Is DBNull.Value Then
                        sing.Prenom = _dr.GetString("prenom")
                    Else
                        sing.Prenom = Nothing
                    End If
                    sing.Civilite = _dr.GetInt16("civilite")
                    If Not _dr("adresse") Is DBNull.Value Then
                        sing.Rue = _dr.GetString("adresse")
                    Else
                        sing.Rue = Nothing
                    End If
                    If Not _dr("cp") Is DBNull.Value Then
                        sing.CP = _dr.GetString("cp")
                    Else
                        sing.CP = Nothing
                    End If
                    If Not _dr("ville") Is DBNull.Value Then
                        sing.Ville = _dr.GetString("ville")
                    Else
                        sing.Ville = Nothing
                    End If
                    If Not _dr("tel1") Is DBNull.Value Then
                        sing.Tel1 = _dr.GetString("tel1")
                    Else
                        sing.Tel1 = Nothing
                    End If
                    If Not _dr("tel2") Is DBNull.Value Then
                        sing.Tel2 = _dr.GetString("tel2")
                    Else
                        sing.Tel2 = Nothing
                    End If
                    If Not _dr("email_principal") Is DBNull.Value Then
                        sing.Email1 = _dr.GetString("email_principal")
                    Else
                        sing.Email1 = Nothing
                    End If
                    If Not _dr("email_secondaire") Is DBNull.Value Then
                        sing.Email2 = _dr.GetString("email_secondaire")
                    Else
                        sing.Email2 = Nothing
                    End If
                    If Not _dr("site_web") Is DBNull.Value Then
                        sing.SiteWeb = _dr.GetString("site_web")
                    Else
                        sing.SiteWeb = Nothing
                    End If
                    If Not _dr("domaine_utilisation") Is DBNull.Value Then
                        sing.DomaineUtilisation = _dr.GetString("domaine_utilisation")
                    Else
                        sing.DomaineUtilisation = Nothing
                    End If
                    sing.EstUserValide = _dr.GetBoolean("est_user_valide")
                    If Not _dr("date_enregistrement") Is DBNull.Value Then
                        ' Account dates are read with GetMySqlDateTime, while the licence dates
                        ' below use GetDateTime. The two calls return different types, so the
                        ' conversion into each property differs, and swapping one for the other
                        ' changes what the property receives.
                        sing.DateEnregistrement = _dr.GetMySqlDateTime("date_enregistrement")
                    Else
                        sing.DateEnregistrement = Nothing
                    End If
                    If Not _dr("date_derniere_connexion") Is DBNull.Value Then
                        sing.DateDerniereConnexion = _dr.GetMySqlDateTime("date_derniere_connexion")
                    Else
                        sing.DateDerniereConnexion = Nothing
                    End If
                    sing.NombreConnexion = _dr.GetInt32("nb_connexion")
                    sing.CompteSupprimer = _dr.GetBoolean("compte_supprimer")
                    If Not _dr("date_suppression") Is DBNull.Value Then
                        sing.DateSuppressionCompte = _dr.GetMySqlDateTime("date_suppression")
                    Else
                        sing.DateSuppressionCompte = Nothing
                    End If

                    'LicenceUser
                    If Not _dr("id_licence") Is DBNull.Value Then
                        ' The licence columns are NULL whenever the LEFT OUTER JOIN finds no
                        ' user_licence row. They then fall back to 0, String.Empty or Nothing, so
                        ' an account without a licence still maps. sing.Licence must already be an
                        ' object at this point; otherwise the assignment throws and the method
                        ' returns Nothing.
                        sing.Licence.Id = _dr.GetInt32("id_licence")
                    Else
                        sing.Licence.Id = 0
                    End If
                    If Not _dr("id_user_register") Is DBNull.Value Then
                        sing.Licence.IdUserRegister = _dr.GetInt32("id_user_register")
                    Else
                        sing.Licence.IdUserRegister = 0
                    End If
                    If Not _dr("nb_user_max") Is DBNull.Value Then
                        sing.Licence.NbUserMax = _dr.GetInt32("nb_user_max")
                    Else
                        sing.Licence.NbUserMax = 0
                    End If
                    If Not _dr("num_licence") Is DBNull.Value Then
                        ' Unlike the account text fields, missing licence text becomes
                        ' String.Empty, not Nothing.
                        sing.Licence.NumLicence = _dr.GetString("num_licence")
                    Else
                        sing.Licence.NumLicence = String.Empty
                    End If
                    If Not _dr("type_licence") Is DBNull.Value Then
                        sing.Licence.TypeLicence = _dr.GetInt16("type_licence")
                    Else
                        sing.Licence.TypeLicence = 0
                    End If

                    If Not _dr("date_souscription") Is DBNull.Value Then
                        ' A NULL date assigns Nothing, which VB converts to the default value of
                        ' the property's type.
                        sing.Licence.DateSouscription = _dr.GetDateTime("date_souscription")
                    Else
                        sing.Licence.DateSouscription = Nothing
                    End If
                    If Not _dr("date_expiration") Is DBNull.Value Then
                        sing.Licence.DateExpiration = _dr.GetDateTime("date_expiration")
                    Else
                        sing.Licence.DateExpiration = Nothing
                    End If
                    If Not _dr("date_renouvellement") Is DBNull.Value Then
                        sing.Licence.DateRenouvellement = _dr.GetDateTime("date_renouvellement")
                    Else
                        sing.Licence.DateRenouvellement = Nothing
                    End If
                    If Not _dr("remarque_licence") Is DBNull.Value Then
                        sing.Licence.Remarque = _dr.GetString("remarque_licence")
                    Else
                        sing.Licence.Remarque = String.Empty
                    End If

                    ' The API credentials come from user_register and are mapped last.
                    ' GetUserRegisterByApiKey filters on these same two columns.
                    If Not _dr("cle_api") Is DBNull.Value Then
                        sing.CleApi = _dr.GetString("cle_api")
                    Else
                        sing.CleApi = Nothing
                    End If
                    If Not _dr("password_api") Is DBNull.Value Then
                        sing.PasswordApi = _dr.GetString("password_api")
                    Else
                        sing.PasswordApi = Nothing
                    End If
                End While
            End If
            Return sing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "UTILS"
    ''' <summary>
    ''' Returns True when the local user configuration file holds a VersionCG element whose
    ''' decrypted text equals the given version. A missing file, unreadable XML or a decryption
    ''' error all yield False. Elements at every depth are scanned and one match is enough, because
    ''' later non-matching VersionCG elements never reset the flag.
    ''' </summary>
    Public Shared Function CheckXMLAcceptationCG(_numversion As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            ' The path is fixed under the current user's local application data folder. The same
            ' literal is repeated in all four XML methods here, so a change has to be made in
            ' each.
            Dim cheminConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")

            Dim bVersion As Boolean = False
            Dim strValue As String = String.Empty

            If Not System.IO.File.Exists(cheminConfig) Then
                Return False
            End If
            Using xmlr As New XmlTextReader(cheminConfig)
            ' Clearing XmlResolver stops the reader from fetching external DTDs or entities while
            ' parsing.
            xmlr.XmlResolver = Nothing
            Do While (xmlr.Read())
                If xmlr.NodeType = XmlNodeType.Element Then
                    If xmlr.Name = "VersionCG" Then
                        ' ReadElementString returns the element's text and moves past its end tag.
                        ' The stored value is encrypted, so it is decrypted first and then
                        ' compared with ordinary case-sensitive string equality.
                        If _numversion = crypto.decryptString(xmlr.ReadElementString()) Then
                            bVersion = True
                        End If
                    End If
                End If
            Loop
            xmlr.Close()
            End Using
            Return bVersion
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the encrypted version into VersionCG and saves the file. It returns True on success
    ''' and False on any exception, including a missing file, because Load then throws. Only
    ''' grandchildren of the root are examined, whereas CheckXMLAcceptationCG looks at every depth.
    ''' If no VersionCG exists at that level, the file is saved unchanged and True is still
    ''' returned.
    ''' </summary>
    Public Shared Function UpdateXMLAcceptationCG(_numversion As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim cheminConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim _xmlDoc As New Xml.XmlDocument
            _xmlDoc.XmlResolver = Nothing
            _xmlDoc.Load(cheminConfig)

            Dim parentNode As Xml.XmlNode = _xmlDoc.DocumentElement
            ' This is a two-level walk: root children that have children, then their children by
            ' name. Every VersionCG found at that level receives the same encrypted value.
            For Each node As Xml.XmlNode In parentNode.ChildNodes
                If node.HasChildNodes Then
                    For Each child As Xml.XmlNode In node.ChildNodes
                        If child.Name = "VersionCG" Then
                            child.InnerText = crypto.EncryptString(_numversion)
                        End If
                    Next
                End If
            Next
            _xmlDoc.Save(cheminConfig)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    'SHOW TABLEAU BORD IN START
    Public Shared Function CheckXmlShowTableauBordInStart() As Boolean
        ' Returns True only when a ShowInStart element decrypts to exactly the lowercase text
        ' true, which is what UpdateXmlShowTableauBordInStart writes. Any other value, a missing
        ' element or file, or an error gives False, so the default is not to show.
        Try
            Dim crypto As New CryptoTools
            Dim cheminConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")

            Dim bShow As Boolean = False
            Dim strValue As String = String.Empty

            If Not System.IO.File.Exists(cheminConfig) Then
                Return False
            End If
            Using xmlr As New XmlTextReader(cheminConfig)
            xmlr.XmlResolver = Nothing
            Do While (xmlr.Read())
                If xmlr.NodeType = XmlNodeType.Element Then
                    If xmlr.Name = "ShowInStart" Then
                        ' As in the version check, one match anywhere sets the flag and nothing
                        ' clears it afterwards.
                        If "true" = crypto.decryptString(xmlr.ReadElementString()) Then
                            bShow = True
                        End If
                    End If
                End If
            Loop
            xmlr.Close()
            End Using
            Return bShow
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Stores the flag as the encrypted text true or false in every ShowInStart element one level
    ''' below a child of the root. These lowercase literals must stay in step with the comparison in
    ''' CheckXmlShowTableauBordInStart. Any error, such as a missing file, returns False.
    ''' </summary>
    Public Shared Function UpdateXmlShowTableauBordInStart(_value As Boolean) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim cheminConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim _xmlDoc As New Xml.XmlDocument
            _xmlDoc.XmlResolver = Nothing
            _xmlDoc.Load(cheminConfig)

            Dim parentNode As Xml.XmlNode = _xmlDoc.DocumentElement
            For Each node As Xml.XmlNode In parentNode.ChildNodes
                If node.HasChildNodes Then
                    For Each child As Xml.XmlNode In node.ChildNodes
                        If child.Name = "ShowInStart" Then
                            If _value Then
                                child.InnerText = crypto.EncryptString("true")
                            Else
                                child.InnerText = crypto.EncryptString("false")
                            End If
                        End If
                    Next
                End If
            Next
            _xmlDoc.Save(cheminConfig)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends a condition to a builder that holds only the WHERE part: an empty builder gets WHERE
    ''' in front, a non-empty one gets AND. Example: starting empty, adding a = 1 then b = 2 gives "
    ''' WHERE a = 1 AND b = 2". The condition text is inserted verbatim. The builder is changed in
    ''' place and the same instance is returned.
    ''' </summary>
    Private Shared Function AddCondition(sql As StringBuilder, condition As String) As StringBuilder
        If sql.Length > 0 Then
            sql.Append(" AND " & condition)
        Else
            sql.Append(" WHERE " & condition)
        End If
        Return sql
    End Function
#End Region

End Class
