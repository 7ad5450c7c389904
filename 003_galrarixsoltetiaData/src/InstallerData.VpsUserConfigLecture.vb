' Checks database host availability, records WWW connection strings, edits encrypted values in a
' per-user XML config and looks up VPS accounts, all as shared members of InstallerData. The
' availability tests walk the master connection string lists held in shared fields. The two
' Definit methods record the main and secondary WWW connection strings and register them in the
' writable or read-only lists. The XML methods read, overwrite or reset values through
' CryptoTools. The lookups share one retry loop driven by the shared counter
' m_nbTentativeConnection, which ends in a user prompt once the attempt limit is hit; each lookup
' resets that counter and closes its connection on exit.
Imports System.IO
Imports System.Xml
Imports MySql.Data.MySqlClient
Imports galrarix.soltetia.CoreStd

Partial Public Class InstallerData

#Region "Tools Connection Data"

    ''' <summary>
    ''' Returns True as soon as one writable master connection string both answers the ping test and
    ''' can actually open a database connection. Strings are tried in list order, so an empty list,
    ''' or a list where every host fails, yields False.
    ''' </summary>
    Public Shared Function TestSiAuMoinsUnMasterHostWrittableEstAccessible() As Boolean
        Try

            ' The ping check comes first, so opening a connection is attempted only on hosts that
            ' answered. The first success ends the loop without testing the remaining strings.
            For Each _connectionStringMasterWritable In m_lstConnectionStringMasterWritable
                If TestHostConnectionByPing(_connectionStringMasterWritable) Then
                    If TestAccesHostWidthOuvertureBddConnection(_connectionStringMasterWritable) Then
                        Return True
                    End If
                End If
            Next

            ' Reached when the list is empty or when no string passed both checks.
            Return False

        Catch ex As MySqlException
            Return False

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same contract as the writable test but over m_lstConnectionStringMasterReadOnly: True on the
    ''' first read-only host that passes the ping checks and opens a connection, False for an empty
    ''' list, for all failures or for any exception.
    ''' </summary>
    Public Shared Function TestSiAuMoinsUnMasterHostReadOnlyEstAccessible() As Boolean
        Try

            For Each _connectionStringMasterReadOnly In m_lstConnectionStringMasterReadOnly

                If TestHostConnectionByPing(_connectionStringMasterReadOnly) Then

                    If TestHostConnectionByPing(_connectionStringMasterReadOnly) Then
                        ' Opening a connection is attempted only after the ping checks above have
                        ' passed for this string.
                        If TestAccesHostWidthOuvertureBddConnection(_connectionStringMasterReadOnly) Then
                            Return True

                        End If
                    End If

                End If

            Next

            Return False

        Catch ex As MySqlException
            Return False

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Stores the main WWW connection string and its host name in the shared fields, and registers
    ''' the string in the writable or read-only list according to _estWritable. Both arguments must
    ''' be non-empty; otherwise nothing changes and False is returned.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Principal(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If (_connectionStringWWW <> "" AndAlso _hostBddWWW <> "") Then
            ' Overwrites any main string set earlier; the earlier string stays in whichever list
            ' it was added to.
            m_ConnectionStringWWW_Principal = _connectionStringWWW
            m_HostBddWWW_Principal = _hostBddWWW

            If _estWritable Then
                ' The Contains check keeps duplicates out, so calling this twice with the same
                ' string adds it once. A string already registered under the other flag is not
                ' removed from that list, so it can end up in both lists.
                If Not (m_lstConnectionStringWWW_Writable.Contains(_connectionStringWWW)) Then
                    m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
                End If
            Else
                If Not (m_lstConnectionStringWWW_ReadOnly.Contains(_connectionStringWWW)) Then
                    m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
                End If
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same as the main variant but fills the secondary fields. Both variants feed the same
    ''' writable and read-only lists, so a string used as both main and secondary appears only once
    ''' per list.
    ''' </summary>
    Public Shared Function DefinitConnectionStringWWW_Secondaire(_connectionStringWWW As String, _hostBddWWW As String, _estWritable As Boolean) As Boolean
        If (_connectionStringWWW <> "" AndAlso _hostBddWWW <> "") Then
            m_ConnectionStringWWW_Secondaire = _connectionStringWWW
            m_HostBddWWW_Secondaire = _hostBddWWW

            If _estWritable Then
                If Not (m_lstConnectionStringWWW_Writable.Contains(_connectionStringWWW)) Then
                    m_lstConnectionStringWWW_Writable.Add(_connectionStringWWW)
                End If
            Else
                If Not (m_lstConnectionStringWWW_ReadOnly.Contains(_connectionStringWWW)) Then
                    m_lstConnectionStringWWW_ReadOnly.Add(_connectionStringWWW)
                End If
            End If

            Return True
        Else
            Return False
        End If
    End Function


#End Region

#Region "FUNCTION OR SUB ACTION XML USER"

    'Function pour recuperer l'id user client vps
    Public Shared Function GetXMLInfosVPSUserKey() As Integer
        ' Declared outside Try so that the Catch block can close the reader if it was opened
        ' before the failure.
        Dim reader As XmlTextReader = Nothing
        Try

            Dim cryptoTool = New CryptoTools()

            ' The per-user copy of the config under the local application data folder takes
            ' priority over the installer copy below.
            Dim pathXmlLocalFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim xmlUserKeyCrypt As String = String.Empty
            Dim xmlUserKeyInt As Integer = 0
            Dim eachLine As String
            Dim customerKey As Integer

            'Si le fichier local n'existe pas, lecture du fichier du dossier d'installation
            If Not File.Exists(pathXmlLocalFile) Then
                ' Falls back to the copy in the Installer subfolder of the application directory
                ' when the per-user file does not exist yet.
                Dim dossierInstallVersion = My.Application.Info.DirectoryPath + "\Installer\LocaPlanning.User.Config.xml"
                reader = New XmlTextReader(dossierInstallVersion)
            Else
                reader = New XmlTextReader(pathXmlLocalFile)
            End If
            ' Setting XmlResolver to Nothing stops the reader from resolving external resources,
            ' such as DTDs, that the file refers to.
            reader.XmlResolver = Nothing

            ' Walks the document node by node. Each CustomerVPSKey element found overwrites
            ' xmlUserKeyInt, so when the element occurs several times the last valid one wins.
            ' When none is present the function returns 0.
            While (reader.Read())
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If reader.Name = "CustomerVPSKey" Then
                            eachLine = reader.ReadElementString()
                            ' The stored value is encrypted text and must decrypt to an integer;
                            ' otherwise the reader is closed and -1 is returned at once. Example:
                            ' a value that decrypts to "57" yields 57, one that decrypts to "abc"
                            ' yields -1.
                            If Not Integer.TryParse(cryptoTool.decryptString(eachLine), customerKey) Then
                                reader.Close()
                                Return -1
                            End If
                            xmlUserKeyInt = customerKey
                        End If

                End Select
            End While

            If Not reader Is Nothing Then
                reader.Close()
            End If

            Return xmlUserKeyInt

        Catch Exp As Exception
            ' Any exception, such as a missing installer file or malformed XML, also ends in -1,
            ' the same result as a key that does not parse.
            If reader IsNot Nothing Then
                reader.Close()
            End If
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the encrypted VPS account values in the per-user config from _value and saves the
    ''' file. Any exception returns False, and because Save is the last step, the file is then left
    ''' unchanged.
    ''' </summary>
    Public Shared Function UpdateInfoVpsInXmlFile(_value As VPSUserConfig) As Boolean

        Try
            Dim cryptoTool = New CryptoTools()

            Dim pathXmlLocalFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim xmlDoc As New XmlDocument

            ' Only the per-user file is loaded, with no fallback to the installer copy as in
            ' GetXMLInfosVPSUserKey. When that file is missing, Load throws and the function
            ' returns False.
            xmlDoc.Load(pathXmlLocalFile)

            Dim xmlRoot As XmlNode = xmlDoc.DocumentElement()

            'parcourir les element principaux
            For Each xmlNodePrincipal As XmlNode In xmlRoot.ChildNodes
                ' Only grandchildren of the root are examined: elements directly under the root
                ' act as containers, and a matching name at any other depth is left untouched.
                If xmlNodePrincipal.HasChildNodes Then

                    ' parcourir les enfants d'un element principal
                    For Each nodeChild As XmlNode In xmlNodePrincipal.ChildNodes

                        ' Each known element name is tested on its own; an element whose name
                        ' matches none of them keeps its current content.
                        If nodeChild.Name = "CustomerVPSKey" Then
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.IdVpsConfig.ToString())
                        End If

                        If nodeChild.Name = "Host" Then
                            ' Once a Host element is reached, _value.ServeurVPSUtiliser must be
                            ' set; if it is Nothing, the resulting exception makes the function
                            ' return False without saving.
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.ServeurVPSUtiliser.ServeurAdress.ToString())
                        End If

                        If nodeChild.Name = "Login" Then
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.Login_bdd.ToString())
                        End If
                        If nodeChild.Name = "Password" Then
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.Password_bdd.ToString())
                        End If
                        If nodeChild.Name = "Port" Then
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.Port_bdd.ToString())
                        End If
                        If nodeChild.Name = "BddName" Then
                            nodeChild.InnerText = cryptoTool.EncryptString(_value.Name_bdd.ToString())
                        End If
                        If nodeChild.Name = "MysqlConnectionStringLight" Then
                            ' The light string carries no database name. Example: address h, login
                            ' u, password p and port 3307 give "server=h;user
                            ' id=u;password=p;port=3307;" before encryption.
                            Dim connectionString = "server=" + _value.ServeurVPSUtiliser.ServeurAdress + ";user id=" + _value.Login_bdd + ";password=" + _value.Password_bdd + ";port=" + _value.Port_bdd + ";"
                            nodeChild.InnerText = cryptoTool.EncryptString(connectionString)
                        End If
                        If nodeChild.Name = "MysqlConnectionStringComplete" Then
                            ' The complete string adds the database name, Allow User
                            ' Variables=true and a 120-second default command timeout. With the
                            ' same values and database d it ends "...port=3307;database=d;Allow
                            ' User Variables=true;default command timeout=120;".
                            Dim connectionStringComplete = "server=" + _value.ServeurVPSUtiliser.ServeurAdress + ";user id=" + _value.Login_bdd + ";password=" + _value.Password_bdd + ";port=" + _value.Port_bdd + ";database=" + _value.Name_bdd + ";Allow User Variables=true;default command timeout=120;"
                            nodeChild.InnerText = cryptoTool.EncryptString(connectionStringComplete)
                        End If


                    Next

                End If

            Next

            ' Saves back to the same path, overwriting the file in place; elements not handled
            ' above keep their content.
            xmlDoc.Save(pathXmlLocalFile)

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Overwrites the same elements as UpdateInfoVpsInXmlFile with fixed values and saves. It uses
    ''' the same two-level traversal, the same per-user file with no fallback and the same False on
    ''' any exception.
    ''' </summary>
    Public Shared Function ResetInfoVpsInXmlFile() As Boolean

        Try
            Dim cryptoTool = New CryptoTools()

            Dim pathXmlLocalFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim xmlDoc As New XmlDocument

            xmlDoc.Load(pathXmlLocalFile)

            Dim xmlRoot As XmlNode = xmlDoc.DocumentElement()

            'parcourir les element principaux
            For Each xmlNodePrincipal As XmlNode In xmlRoot.ChildNodes
                If xmlNodePrincipal.HasChildNodes Then

                    ' parcourir les enfants d'un element principal
                    For Each nodeChild As XmlNode In xmlNodePrincipal.ChildNodes

                        If nodeChild.Name = "CustomerVPSKey" Then
                            ' Each account field receives the encrypted fixed text "XXXX" rather
                            ' than being removed, so the elements stay present for a later
                            ' UpdateInfoVpsInXmlFile to fill.
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If

                        If nodeChild.Name = "Host" Then
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If

                        If nodeChild.Name = "Login" Then
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If
                        If nodeChild.Name = "Password" Then
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If
                        If nodeChild.Name = "Port" Then
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If
                        If nodeChild.Name = "BddName" Then
                            nodeChild.InnerText = cryptoTool.EncryptString("XXXX")
                        End If
                        If nodeChild.Name = "MysqlConnectionStringLight" Then
                            ' The connection strings are reset to a fixed local default instead of
                            ' the placeholder, so both elements still hold a well-formed
                            ' connection string after a reset.
                            Dim connectionString = "server=localhost;user id=root;password=;port=3306;"
                            nodeChild.InnerText = cryptoTool.EncryptString(connectionString)
                        End If
                        If nodeChild.Name = "MysqlConnectionStringComplete" Then
                            ' The complete default adds the database md_locaplan5 and the same two
                            ' options that UpdateInfoVpsInXmlFile writes.
                            Dim connectionStringComplete = "server=localhost;user id=root;password=;port=3306;database=md_locaplan5;Allow User Variables=true;default command timeout=120;"
                            nodeChild.InnerText = cryptoTool.EncryptString(connectionStringComplete)
                        End If


                    Next

                End If

            Next

            xmlDoc.Save(pathXmlLocalFile)

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function


#End Region


#Region "User Vps Configuration"

    ''' <summary>
    ''' Loads one VPS account, joined with its server row, by user_vps ID and excludes accounts
    ''' flagged as deleted. Returns the object built by CreateSingleObjVPSUserConfig, or Nothing
    ''' when the user declines to retry after repeated connection failures.
    ''' </summary>
    Public Shared Function GetVPSUserConfigByIdConfig(_idUserVps As Integer) As VPSUserConfig

        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            ' Each pass clears the flag, and only a failure path sets it again, so the loop ends
            ' either on a successful Return or when the retry prompt is declined.
            While estRetryConnection

                estRetryConnection = False

                ' Below the limit, each failed attempt, whether the connection did not open or
                ' VerifyEtatConnexion returned False, raises the counter and loops. At the limit,
                ' DemandeRetryTestConnexionBdd is asked, and a positive answer resets the counter
                ' for a new round of attempts.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    ' Connects through the writable master list and stores the connection in the
                    ' shared conn field, which the Finally block closes.
                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    ' The count is reset once the connection check passes, so it measures only
                    ' consecutive failures.
                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        ' The ID and the deleted flag are bound as parameters rather than
                        ' concatenated into the text; @compte_supprimer is bound to False so that
                        ' deleted accounts are excluded.
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        req = req + " WHERE `user_vps`.`ID` = @id AND `compte_supprimer` = @compte_supprimer;"


                        Dim _VPSUserConfig = New VPSUserConfig()

                        cmd = CreateCommande(conn, req)
                        cmd.Parameters.AddWithValue("@id", _idUserVps)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        ' The connection is checked again just before execution. If the check
                        ' fails, the command built above is dropped and the whole sequence
                        ' restarts with a fresh InitialiseConnection.
                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            dr = ExecuteSelectRequete(cmd)
                            ' The object is built while the reader is still open; the reader and
                            ' the connection are closed only afterwards.
                            Dim _userVps As VPSUserConfig = CreateSingleObjVPSUserConfig(dr)

                            'requete SUCCESS
                            estRetryConnection = False


                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _userVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            estRetryConnection = True
                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else
                    If DemandeRetryTestConnexionBdd() Then
                        estRetryConnection = True
                        m_nbTentativeConnection = 0
                    Else
                        estRetryConnection = False
                    End If
                End If

            End While


            Return Nothing

        Catch ex As Exception
            ' Any exception, including one raised inside the loop, is rethrown as a plain
            ' Exception whose message is a fixed prefix followed by the original message.
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)

        Finally
            ' Finally runs on every exit, including the Return inside the loop. The counter
            ' therefore starts at zero for the next lookup, and conn is closed again even after
            ' the explicit FermeConnection call.
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Returns the non-deleted VPS accounts of one registered user, joined with their server rows,
    ''' as a VPSUserConfigList. The flags can add the register-1 accounts, include non-renewable
    ''' ones and switch to API behavior on failure.
    ''' </summary>
    Public Shared Function GetVPSUserConfigListByIdUserRegister(_idUserLogiciel As Integer, _ajouteServeurTest As Boolean, _afficheNonRenouvelable As Boolean, _estmodeApi As Boolean) As VPSUserConfigList

        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            While estRetryConnection

                estRetryConnection = False

                ' m_nbTentativeConnection counts consecutive failed attempts. Once it reaches
                ' m_nbTentativeConnectionMax, API mode stops and returns Nothing; otherwise
                ' DemandeRetryTestConnexionBdd decides whether to reset the count and start over.
                ' With a maximum of 3, three failed attempts in a row lead to that decision.
                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        ' The parentheses opened here are closed by one of the two branches below,
                        ' so the optional OR sits outside the group that requires this user and a
                        ' non-deleted account.
                        req = req + " WHERE ((`user_vps`.`id_user_register` = @id_user_register AND `compte_supprimer` = @compte_supprimer ) "

                        ' With _ajouteServeurTest, rows of register ID 1 are added whatever their
                        ' compte_supprimer value. Example: for user 42 the filter becomes (user 42
                        ' and not deleted) OR register 1.
                        If (_ajouteServeurTest) Then
                            req = req + " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            req = req + ")"
                        End If

                        If (Not _afficheNonRenouvelable) Then
                            ' This filter is appended after the closing parenthesis, so it also
                            ' applies to the register-1 rows added above.
                            req = req + " AND `user_vps`.`est_non_renouvelable` = 0 "
                        End If

                        ' Ordering puts test servers first, then base servers, then the latest
                        ' expiration dates first.
                        req = req + " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim _VPSUserConfigList = New VPSUserConfigList()

                        cmd = CreateCommande(conn, req)
                        cmd.Parameters.AddWithValue("@id_user_register", _idUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            dr = ExecuteSelectRequete(cmd)
                            Dim _listUserVps As VPSUserConfigList = CreateListObjVPSUserConfig(dr)

                            'requete SUCCESS
                            estRetryConnection = False


                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _listUserVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            ' In API mode, a failed VerifyEtatConnexion ends the loop at once and
                            ' the function returns Nothing. A connection that did not open still
                            ' retries until the limit.
                            If _estmodeApi Then
                                estRetryConnection = False
                            Else
                                estRetryConnection = True
                            End If

                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else

                    ' API mode never prompts: at the limit it returns Nothing, so an API caller is
                    ' never blocked by the retry question.
                    If Not _estmodeApi Then
                        If DemandeRetryTestConnexionBdd() Then
                            estRetryConnection = True
                            m_nbTentativeConnection = 0
                        Else
                            estRetryConnection = False
                        End If
                    Else
                        estRetryConnection = False
                    End If

                End If

            End While


            Return Nothing

        Catch ex As Exception
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Light variant of the lookup by ID that returns a VPSUserConfigLight. It keeps the same
    ''' deleted-account filter and the same API-mode handling as the list lookups.
    ''' </summary>
    Public Shared Function GetVPSUserConfigLightById(_idVpsHost As Integer, _estmodeApi As Boolean) As VPSUserConfigLight

        ' Uses a local connection, command and reader instead of the shared fields, so the conn
        ' closed in Finally is this local one.
        Dim conn As MySqlConnection = Nothing
        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            While estRetryConnection

                estRetryConnection = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        req = req + " WHERE `user_vps`.`ID` = @idVpsHost AND `compte_supprimer` = @compte_supprimer"

                        Dim _cmd As MySqlCommand
                        _cmd = CreateCommande(conn, req)
                        _cmd.Parameters.AddWithValue("@idVpsHost", _idVpsHost)
                        _cmd.Parameters("@idVpsHost").Direction = ParameterDirection.Input

                        _cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        _cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            Dim _dr As MySqlDataReader = ExecuteSelectRequete(_cmd)
                            Dim _userVps As VPSUserConfigLight = CreateSingleObjVPSUserConfigLight(_dr)

                            'requete SUCCESS
                            estRetryConnection = False

                            ' This is the only lookup here that closes its command through
                            ' CloseMysqlCommand, before the reader and the connection.
                            CloseMysqlCommand(_cmd)
                            CloseDataReader(_dr)
                            FermeConnection(conn)
                            Return _userVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            If _estmodeApi Then
                                estRetryConnection = False
                            Else
                                estRetryConnection = True
                            End If

                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else

                    If Not _estmodeApi Then
                        If DemandeRetryTestConnexionBdd() Then
                            estRetryConnection = True
                            m_nbTentativeConnection = 0
                        Else
                            estRetryConnection = False
                        End If
                    Else
                        estRetryConnection = False
                    End If

                End If

            End While


            Return Nothing

        Catch ex As Exception
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Same query, flags and retry rules as GetVPSUserConfigListByIdUserRegister, but the rows are
    ''' built by CreateListObjVPSUserConfigLight into a List(Of VPSUserConfigLight).
    ''' </summary>
    Public Shared Function GetVPSUserConfigLightListByIdUserRegister(_idUserLogiciel As Integer, _ajouteServeurTest As Boolean, _afficheNonRenouvelable As Boolean, _estmodeApi As Boolean) As List(Of VPSUserConfigLight)

        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            While estRetryConnection

                estRetryConnection = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        req = req + " WHERE ((`user_vps`.`id_user_register` = @id_user_register AND `compte_supprimer` = @compte_supprimer ) "

                        If (_ajouteServeurTest) Then
                            ' Same optional register-1 clause as in the full list lookup; it sits
                            ' outside the group for this user.
                            req = req + " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            req = req + ")"
                        End If

                        If (Not _afficheNonRenouvelable) Then
                            req = req + " AND `user_vps`.`est_non_renouvelable` = 0 "
                        End If

                        req = req + " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim _VPSUserConfigList = New List(Of VPSUserConfigLight)()

                        cmd = CreateCommande(conn, req)
                        cmd.Parameters.AddWithValue("@id_user_register", _idUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            dr = ExecuteSelectRequete(cmd)
                            ' The light builder reads every row from the open reader before the
                            ' reader and the connection are closed below.
                            Dim _listUserVps As List(Of VPSUserConfigLight) = CreateListObjVPSUserConfigLight(dr)

                            'requete SUCCESS
                            estRetryConnection = False


                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _listUserVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            If _estmodeApi Then
                                estRetryConnection = False
                            Else
                                estRetryConnection = True
                            End If

                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else

                    If Not _estmodeApi Then

                        If DemandeRetryTestConnexionBdd() Then
                            estRetryConnection = True
                            m_nbTentativeConnection = 0
                        Else
                            estRetryConnection = False
                        End If
                    Else
                        estRetryConnection = False
                    End If

                End If

            End While


            ' Reached only when the loop ends without a successful query: the prompt was declined,
            ' or in API mode the limit was reached or the connection check failed.
            Return Nothing

        Catch ex As Exception
            Throw New Exception("Error GetInfosUserVPSInBddByUserKey to Database: " & ex.Message)

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Lists the non-deleted VPS accounts that match an email, adding register-1 accounts unless
    ''' _ajouteServeurTest is False. There is no non-renewable filter and no API mode, so at the
    ''' attempt limit it always asks DemandeRetryTestConnexionBdd.
    ''' </summary>
    Public Shared Function GetVPSUserListConfigByEmail(_email As String, Optional _ajouteServeurTest As Boolean = True) As VPSUserConfigList

        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            While estRetryConnection

                estRetryConnection = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        ' The email is compared through the @email parameter; only the first group
                        ' checks it, so register-1 rows come back whatever their email.
                        req = req + " WHERE ((`user_vps`.`email` = @email"
                        req = req + " AND `user_vps`.`compte_supprimer` = @compte_supprimer )"

                        If (_ajouteServeurTest) Then
                            req = req + " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            req = req + ")"
                        End If

                        req = req + " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim _VPSUserConfigList = New VPSUserConfigList()

                        cmd = CreateCommande(conn, req)
                        cmd.Parameters.AddWithValue("@email", _email)
                        cmd.Parameters("@email").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            dr = ExecuteSelectRequete(cmd)
                            Dim _listUserVps As VPSUserConfigList = CreateListObjVPSUserConfig(dr)

                            'requete SUCCESS
                            estRetryConnection = False


                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _listUserVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            estRetryConnection = True
                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else
                    ' Declining the prompt ends the loop, and the function returns Nothing.
                    If DemandeRetryTestConnexionBdd() Then
                        estRetryConnection = True
                        m_nbTentativeConnection = 0
                    Else
                        estRetryConnection = False
                    End If
                End If

            End While


            Return Nothing

        Catch ex As Exception
            ' Wrapped like the other lookups, but with a prefix that names the email lookup.
            Throw New Exception("Error GetInfosUserVPSInBddByByEmail to Database: " & ex.Message)

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Lists the non-deleted accounts of a registered user whose stored password_bdd equals
    ''' _passwordVPS, adding register-1 rows when asked. Its retry behavior matches the email lookup
    ''' and has no API mode.
    ''' </summary>
    Public Shared Function GetVPSUserConfigListByIdUserLogicielAndPassword(_idUserLogiciel As Integer, _passwordVPS As String, Optional _ajouteServeurTest As Boolean = True) As VPSUserConfigList

        Try

            'Ouverture de la connetion CONNECT IF NOT ALREADY STATUS OPEN AND CONN OBJ
            Dim estRetryConnection As Boolean = True

            While estRetryConnection

                estRetryConnection = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    If conn IsNot Nothing AndAlso (conn.State = ConnectionState.Open) Then
                        'ALL OK

                        'RECUPERATION DES INFORMATIONS D'UN USER
                        Dim req As String
                        req = "SELECT * FROM `user_vps`"
                        req = req + " INNER JOIN `serveur_vps` ON `serveur_vps`.`ID_SERVEUR` = `user_vps`.`ID_SERVEUR_VPS` "
                        req = req + " WHERE ((`user_vps`.`id_user_register` = @id_user_register "
                        ' The password test sits inside the first group, so the register-1 rows
                        ' added by the OR are returned without any password match.
                        req = req + " AND `user_vps`.`password_bdd` = @password_bdd"
                        req = req + " AND `user_vps`.`compte_supprimer` = @compte_supprimer)"

                        If (_ajouteServeurTest) Then
                            req = req + " OR `user_vps`.`id_user_register` = 1)"
                        Else
                            req = req + ")"
                        End If

                        req = req + " ORDER BY `est_serveur_test` DESC, `est_serveur_base` DESC ,`date_expiration` DESC;"

                        Dim _VPSUserConfigList = New VPSUserConfigList()

                        cmd = CreateCommande(conn, req)
                        cmd.Parameters.AddWithValue("@id_user_register", _idUserLogiciel)
                        cmd.Parameters("@id_user_register").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password_bdd", _passwordVPS)
                        cmd.Parameters("@password_bdd").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", False)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        If VerifyEtatConnexion(conn) Then
                            m_nbTentativeConnection = 0


                            dr = ExecuteSelectRequete(cmd)
                            Dim _listUserVps As VPSUserConfigList = CreateListObjVPSUserConfig(dr)

                            'requete SUCCESS
                            estRetryConnection = False


                            CloseDataReader(dr)
                            FermeConnection(conn)
                            Return _listUserVps

                        Else
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            estRetryConnection = True
                        End If

                    Else
                        m_nbTentativeConnection = m_nbTentativeConnection + 1
                        estRetryConnection = True

                    End If

                Else
                    If DemandeRetryTestConnexionBdd() Then
                        estRetryConnection = True
                        m_nbTentativeConnection = 0
                    Else
                        estRetryConnection = False
                    End If
                End If

            End While


            Return Nothing

        Catch ex As Exception
            ' Unlike the other lookups, the message is rethrown with no prefix.
            Throw New Exception(ex.Message.ToString())

        Finally
            m_nbTentativeConnection = 0
            FermeConnection(conn)

        End Try

    End Function

#End Region

End Class
