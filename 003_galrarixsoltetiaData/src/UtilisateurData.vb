Imports MySql.Data.MySqlClient
Imports MySql.Data

''' <summary>
''' Shared data-access methods for user accounts kept in two tables: `user` holds software users,
''' each with a `user_droit` rights row, and `user_api` holds API users. The _estModeApi flag on
''' each method picks the table, the connection source and which id field serves as the key.
''' </summary>
Public Class UtilisateurData


    ''' <summary>
    ''' Table names carry their backticks so they can be concatenated straight into SQL text, as
    ''' GetMaxId does and as Insert does through GetLastInsertId.
    ''' </summary>
    Private Const m_NomTableUser As String = "`user`"
    Private Const m_NomTableUserAPI As String = "`user_api`"
    Private Const m_NomTableDroit As String = "`user_droit`"

    ''' <summary>
    ''' ThreadStatic gives each thread its own copy of Sql, conn, cmd and dr, so two threads running
    ''' these methods at once do not overwrite each other's query text, connection or reader. Shared
    ''' fields without the attribute have a single copy for the whole process.
    ''' </summary>
    <System.ThreadStatic> Private Shared Sql As String

    <System.ThreadStatic> Private Shared conn As MySql.Data.MySqlClient.MySqlConnection
    <System.ThreadStatic> Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySql.Data.MySqlClient.MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As System.Data.DataSet
    <System.ThreadStatic> Private Shared dr As MySqlDataReader
    Private Shared dr2 As MySqlDataReader


    ''' <summary>
    ''' Each role (principal, secondary, tertiary, backup) has one connection string and one host,
    ''' set by the matching Definit method; setting a role again replaces these fields.
    ''' </summary>
    Private Shared m_MasterConnectionStringPrincipalVPS As String
    Private Shared m_MasterConnectionStringSecondaireVPS As String
    Private Shared m_MasterConnectionStringTertiaireVPS As String
    Private Shared m_MasterConnectionStringSecoursVPS As String

    Private Shared m_MasterHostPrincipalVPS As String
    Private Shared m_MasterHostSecondaireVPS As String
    Private Shared m_MasterHostTertiaireVPS As String
    Private Shared m_MasterHostSecoursVPS As String

    ''' <summary>
    ''' This single shared instance encrypts PASSWORD on Insert and Update and decrypts it when rows
    ''' are read back, so both directions go through the same CryptoTools object.
    ''' </summary>
    Private Shared m_crypto As CoreStd.CryptoTools = New CoreStd.CryptoTools()
    Private Shared InfoConn As CoreStd.InfoConnection = New CoreStd.InfoConnection

    ''' <summary>
    ''' Connection strings registered by the four Definit methods, split by their writable flag;
    ''' insertion order is the order the Test methods try them in. The writable list is also what
    ''' every API-mode query hands to InitialiseConnection, so it must be filled before those calls.
    ''' </summary>
    Private Shared m_lstConnectionStringMasterWritable As List(Of String) = New List(Of String)
    Private Shared m_lstConnectionStringMasterReadOnly As List(Of String) = New List(Of String)


    ''' <summary>
    ''' Registers the principal connection string and host. Both must be non-empty, and since VB
    ''' treats Nothing as equal to "", a Nothing argument is also rejected: the method returns False
    ''' and stores nothing. On success the string is appended to the writable or read-only list.
    ''' Calling again appends another entry, so a list can hold the same string twice while the role
    ''' field keeps only the latest value.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringPrincipalVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringPrincipalVPS = _connectionStringVPS
            m_MasterHostPrincipalVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same rules as the principal setter, for the secondary role; its string joins the same shared
    ''' lists, so roles are no longer distinguished once listed.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecondaireVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecondaireVPS = _connectionStringVPS
            m_MasterHostSecondaireVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same rules as the principal setter, for the tertiary role.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringTertiaireVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringTertiaireVPS = _connectionStringVPS
            m_MasterHostTertiaireVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same rules as the principal setter, for the backup role.
    ''' </summary>
    Public Shared Function DefinitMasterConnectionStringSecoursVPS(_connectionStringVPS As String, _hostVPS As String, _estWritable As Boolean) As Boolean

        If _connectionStringVPS <> "" AndAlso _hostVPS <> "" Then
            m_MasterConnectionStringSecoursVPS = _connectionStringVPS
            m_MasterHostSecoursVPS = _hostVPS
            If _estWritable Then
                m_lstConnectionStringMasterWritable.Add(_connectionStringVPS)
            Else
                m_lstConnectionStringMasterReadOnly.Add(_connectionStringVPS)
            End If
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Walks the writable list in the order the Definit methods added entries and returns True at
    ''' the first entry that both answers the ping test and lets a database connection be opened;
    ''' AndAlso skips the open test when the ping fails. An empty list, no passing entry or any
    ''' exception all give False, so a caller cannot tell an empty list from unreachable hosts.
    ''' </summary>
    Public Shared Function TestSiAuMoinsUnMasterHostWrittableEstAccessible() As Boolean

        Try

            For Each strConnexion In m_lstConnectionStringMasterWritable
                If ModuleConnectManager.TestHostConnectionByPing(strConnexion) = True AndAlso ModuleConnectManager.TestAccesHostWidthOuvertureBddConnection(strConnexion) = True Then
                    Return True
                End If
            Next

            Return False

        Catch mysqlExcep As MySqlException

            Return False

        Catch ex As Exception

            Return False

        End Try

    End Function
    ''' <summary>
    ''' Runs the same search over the read-only list: True at the first string that passes the ping
    ''' and database-open checks, False on an empty list, no match or any exception.
    ''' </summary>
    Public Shared Function TestSiAuMoinsUnMasterHostReadOnlyEstAccessible() As Boolean

        Try

            For Each strConnexion In m_lstConnectionStringMasterReadOnly
                If ModuleConnectManager.TestHostConnectionByPing(strConnexion) = True AndAlso ModuleConnectManager.TestHostConnectionByPing(strConnexion) = True AndAlso ModuleConnectManager.TestAccesHostWidthOuvertureBddConnection(strConnexion) = True Then
                    Return True
                End If
            Next

            Return False

        Catch mysqlExcep As MySqlException

            Return False

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Non-API mode reads from `user` joined with `user_droit`, so each row also carries the rights
    ''' columns that CreateListObjUtilisateur reads; API mode reads `user_api` alone. Both sort by
    ''' LOGIN ascending.
    ''' </summary>
    Public Shared Function GetUtilisateurList(_estModeApi As Boolean) As CoreStd.UtilisateurList
        If _estModeApi = False Then
            Sql = "SELECT * FROM `user`"
            Sql += "INNER JOIN `user_droit` ON `user_droit`.`ID_USER` = `user`.`ID_USER` "
            Sql += " ORDER BY `LOGIN` ASC"
        Else
            Sql = "SELECT * FROM `user_api`"
            Sql += " ORDER BY `LOGIN` ASC"
        End If

        Dim myList As CoreStd.UtilisateurList = New CoreStd.UtilisateurList

        ' API mode connects through the registered writable strings, the other mode through
        ' InitialiseConnectionInXmlFile; this split repeats in every query method. Only
        ' MySqlException is rewrapped, which drops its type and keeps just its message; other
        ' exceptions pass through unchanged. The Finally closes the connection in every case.
        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            ' The list builder reads every row, so the reader is fully consumed before
            ' CloseDataReader runs.
            myList = CreateListObjUtilisateur(dr, _estModeApi)
            ModuleConnectManager.CloseDataReader(dr)
            Return myList
        Catch mysqlEx As MySqlException
            Throw New Exception("Error getUtilisateurList to Database: " & mysqlEx.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' In API mode the id is the `user_api`.`ID_USER` key, otherwise the `user` key; the returned
    ''' object holds it in IdUserApi or IdUserLogiciel respectively. No matching row gives an
    ''' Utilisateur whose fields keep their constructor defaults, not Nothing.
    ''' </summary>
    Public Shared Function GetUtilisateurById(_id As Integer, _estModeApi As Boolean) As CoreStd.Utilisateur
        If _estModeApi = False Then
            Sql = "SELECT * FROM `user`"
            Sql += "INNER JOIN `user_droit` ON `user_droit`.`ID_USER` = `user`.`ID_USER` "
            Sql += " WHERE `user`.`ID_USER` = @ID_USER"
        Else
            Sql = "SELECT * FROM `user_api`"
            Sql += " WHERE `user_api`.`ID_USER` = @ID_USER"
        End If
        Dim obj As CoreStd.Utilisateur = New CoreStd.Utilisateur
        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@ID_USER", _id)
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            obj = CreateSingleObjUtilisateur(dr, _estModeApi)
            ModuleConnectManager.CloseDataReader(dr)
            Return obj
        Catch mysqlEx As MySqlException
            Throw New Exception("Error getUtilisateurById to Database: " & mysqlEx.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Both key and password must match the same row exactly. The values are compared as stored,
    ''' and no encryption is applied to _apiPassword here, unlike PASSWORD, which is encrypted on
    ''' write.
    ''' </summary>
    Public Shared Function GetUtilisateurByApiKey(_apiKey As String, _apiPassword As String, _estModeApi As Boolean) As CoreStd.Utilisateur
        If _estModeApi = False Then
            Sql = "SELECT * FROM `user`"
            Sql += "INNER JOIN `user_droit` ON `user_droit`.`ID_USER` = `user`.`ID_USER` "
            Sql += " WHERE `user`.`CLE_API` = @CLE_API AND `user`.`PASSWORD_API` = @PASSWORD_API ;"
        Else
            Sql = "SELECT * FROM `user_api`"
            Sql += " WHERE `user_api`.`CLE_API` = @CLE_API AND `user_api`.`PASSWORD_API` = @PASSWORD_API ;"
        End If
        Dim obj As CoreStd.Utilisateur = New CoreStd.Utilisateur
        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@CLE_API", _apiKey)
            cmd.Parameters("@CLE_API").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PASSWORD_API", _apiPassword)
            cmd.Parameters("@PASSWORD_API").Direction = ParameterDirection.Input
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            obj = CreateSingleObjUtilisateur(dr, _estModeApi)
            ModuleConnectManager.CloseDataReader(dr)
            Return obj
        Catch mysqlEx As MySqlException
            Throw New Exception("Error getUtilisateurByApiKey to Database: " & mysqlEx.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' LOGIN and PASSWORD are matched by equality in SQL. Insert and Update store PASSWORD as the
    ''' output of EncryptString, so _password is compared against that stored form exactly as passed
    ''' in.
    ''' </summary>
    Public Shared Function GetUtilisateurByLoginAndPassword(_login As String, _password As String, _estModeApi As Boolean) As CoreStd.Utilisateur
        If _estModeApi = False Then
            Sql = "SELECT * FROM `user`"
            Sql += "INNER JOIN `user_droit` ON `user_droit`.`ID_USER` = `user`.`ID_USER` "
            Sql += " WHERE `user`.`LOGIN` = @LOGIN AND `user`.`PASSWORD` = @PASSWORD ;"
        Else
            Sql = "SELECT * FROM `user_api`"
            Sql += " WHERE `user_api`.`LOGIN` = @LOGIN AND `user_api`.`PASSWORD` = @PASSWORD ;"
        End If
        Dim obj As CoreStd.Utilisateur = New CoreStd.Utilisateur
        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            cmd.Parameters.AddWithValue("@LOGIN", _login)
            cmd.Parameters("@LOGIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PASSWORD", _password)
            cmd.Parameters("@PASSWORD").Direction = ParameterDirection.Input
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            obj = CreateSingleObjUtilisateur(dr, _estModeApi)
            ModuleConnectManager.CloseDataReader(dr)
            Return obj
        Catch mysqlEx As MySqlException
            Throw New Exception("Error getUtilisateurByApiKey to Database: " & mysqlEx.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Builds one Utilisateur per row; a Nothing reader yields an empty list, not an error. Id
    ''' columns are read with GetInt32 and no DBNull check, so a NULL there throws, while text
    ''' columns fall back to Nothing.
    ''' </summary>
    Private Shared Function CreateListObjUtilisateur(ByVal _dr As MySqlDataReader, _estModeApi As Boolean) As CoreStd.UtilisateurList
        Try

            Dim newList As CoreStd.UtilisateurList = New CoreStd.UtilisateurList


            If _dr IsNot Nothing Then
                While _dr.Read()
                    Dim obj As CoreStd.Utilisateur = New CoreStd.Utilisateur

                    ' The two tables swap the meaning of ID_USER. In `user_api` it is the API id
                    ' and ID_USER_LOGICIEL links to the software user; in `user` it is the
                    ' software id and ID_USER_API links the other way.
                    If _estModeApi Then
                        obj.IdUserApi = _dr.GetInt32("ID_USER")
                        obj.IdUserLogiciel = _dr.GetInt32("ID_USER_LOGICIEL")
                    Else
                        obj.IdUserLogiciel = _dr.GetInt32("ID_USER")
                        obj.IdUserApi = _dr.GetInt32("ID_USER_API")
                    End If

                    ' ID_USER_REGISTER is read in both modes because both tables carry it.
                    obj.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")


                    If _dr("LOGIN") IsNot DBNull.Value Then
                        obj.Login = _dr.GetString("LOGIN")
                    Else
                        obj.Login = Nothing
                    End If

                    If _dr("NOM") IsNot DBNull.Value Then
                        obj.Nom = _dr.GetString("NOM")
                    Else
                        obj.Nom = Nothing
                    End If

                    If _dr("PRENOM") IsNot DBNull.Value Then
                        obj.Prenom = _dr.GetString("PRENOM")
                    Else
                        obj.Prenom = Nothing
                    End If

                    If _dr("EMAIL") IsNot DBNull.Value Then
                        obj.Email = _dr.GetString("EMAIL")
                    Else
                        obj.Email = Nothing
                    End If

                    ' PASSWORD is stored encrypted, so it is decrypted here and callers get the
                    ' plain value in Password.
                    If _dr("PASSWORD") IsNot DBNull.Value Then
                        obj.Password = m_crypto.decryptString(_dr.GetString("PASSWORD"))
                    Else
                        obj.Password = Nothing
                    End If

                    If _dr("CLE_API") IsNot DBNull.Value Then
                        obj.CleApi = _dr.GetString("CLE_API")
                    Else
                        obj.CleApi = Nothing
                    End If
                    If _dr("PASSWORD_API") IsNot DBNull.Value Then
                        obj.PasswordApi = _dr.GetString("PASSWORD_API")
                    Else
                        obj.PasswordApi = Nothing
                    End If
                    ' ID_VPS_CONFIG is fetched as text and converted with CInt, so a stored "7"
                    ' becomes 7 and a non-numeric value throws. NULL maps to 0.
                    If _dr("ID_VPS_CONFIG") IsNot DBNull.Value Then
                        obj.IdVpsConfig = CInt(_dr.GetString("ID_VPS_CONFIG"))
                    Else
                        obj.IdVpsConfig = 0
                    End If

                    ' Rights columns exist only in the joined `user_droit` result, so they are
                    ' read only in non-API mode; in API mode Autorisation keeps whatever the
                    ' Utilisateur constructor gave it. CShort throws OverflowException for an
                    ' ID_USER above 32767.
                    If _estModeApi = False Then
                        obj.Autorisation.IdKey = _dr.GetInt32("ID_KEY")
                        obj.Autorisation.IdUtilisateur = CShort(_dr.GetInt32("ID_USER"))
                        obj.Autorisation.IsAdmin = _dr.GetBoolean("IS_ADMIN")
                        obj.Autorisation.CanShow = _dr.GetBoolean("CAN_SHOW")
                        obj.Autorisation.CanCreate = _dr.GetBoolean("CAN_CREATE")
                        obj.Autorisation.CanUpdate = _dr.GetBoolean("CAN_UPDATE")
                        obj.Autorisation.CanDelete = _dr.GetBoolean("CAN_DELETE")
                        obj.Autorisation.CanParam = _dr.GetBoolean("CAN_PARAM")
                        obj.Autorisation.CanPrint = _dr.GetBoolean("CAN_PRINT")
                        obj.Autorisation.CanFact = _dr.GetBoolean("CAN_FACT")
                        obj.Autorisation.CanShowEvt = _dr.GetBoolean("CAN_SHOW_EVT")
                        obj.Autorisation.CanCreateEvt = _dr.GetBoolean("CAN_CREATE_EVT")
                        obj.Autorisation.CanUpdateEvt = _dr.GetBoolean("CAN_UPDATE_EVT")
                        obj.Autorisation.CanDeleteEvt = _dr.GetBoolean("CAN_DELETE_EVT")
                        obj.Autorisation.CanShowItem = _dr.GetBoolean("CAN_SHOW_ITEM")
                        obj.Autorisation.CanCreateItem = _dr.GetBoolean("CAN_CREATE_ITEM")
                        obj.Autorisation.CanUpdateItem = _dr.GetBoolean("CAN_UPDATE_ITEM")
                        obj.Autorisation.CanDeleteItem = _dr.GetBoolean("CAN_DELETE_ITEM")
                        obj.Autorisation.CanShowClient = _dr.GetBoolean("CAN_SHOW_CLIENT")
                        obj.Autorisation.CanCreateClient = _dr.GetBoolean("CAN_CREATE_CLIENT")
                        obj.Autorisation.CanUpdateClient = _dr.GetBoolean("CAN_UPDATE_CLIENT")
                        obj.Autorisation.CanDeleteClient = _dr.GetBoolean("CAN_DELETE_CLIENT")
                        obj.Autorisation.CanShowChantier = _dr.GetBoolean("CAN_SHOW_CHANTIER")
                        obj.Autorisation.CanCreateChantier = _dr.GetBoolean("CAN_CREATE_CHANTIER")
                        obj.Autorisation.CanUpdateChantier = _dr.GetBoolean("CAN_UPDATE_CHANTIER")
                        obj.Autorisation.CanDeleteChantier = _dr.GetBoolean("CAN_DELETE_CHANTIER")
                        obj.Autorisation.CanPrintContratLoc = _dr.GetBoolean("CAN_PRINT_CONTRAT")
                        obj.Autorisation.CanPrintPlanning = _dr.GetBoolean("CAN_PRINT_PLANNING")
                        obj.Autorisation.CanPrintRapport = _dr.GetBoolean("CAN_PRINT_RAPPORT")
                        obj.Autorisation.CanFactTarifItem = _dr.GetBoolean("CAN_FACT_ITEM")
                        obj.Autorisation.CanFactTarifEvt = _dr.GetBoolean("CAN_FACT_EVT")
                        obj.Autorisation.CanFactLigneManuelle = _dr.GetBoolean("CAN_FACT_LIGNE_MANU")
                        obj.Autorisation.CanFactPeriodeNonFacturee = _dr.GetBoolean("CAN_FACT_NON_FACTU")
                        obj.Autorisation.CanFactCaution = _dr.GetBoolean("CAN_FACT_CAUTION")
                    End If


                    ' Each row gets its own new Utilisateur, so list entries never share state.
                    newList.Add(obj)
                End While
            End If
            Return newList
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every row is read into the same object, so if several rows match, the last one read wins.
    ''' With no row or a Nothing reader, the fresh default Utilisateur is returned.
    ''' </summary>
    Private Shared Function CreateSingleObjUtilisateur(ByVal _dr As MySqlDataReader, _estModeApi As Boolean) As CoreStd.Utilisateur
        Try
            Dim obj As CoreStd.Utilisateur = New CoreStd.Utilisateur
            If _dr IsNot Nothing Then
                While _dr.Read()

                    If _estModeApi Then
                        obj.IdUserApi = _dr.GetInt32("ID_USER")
                        obj.IdUserLogiciel = _dr.GetInt32("ID_USER_LOGICIEL")
                    Else
                        obj.IdUserLogiciel = _dr.GetInt32("ID_USER")
                        obj.IdUserApi = _dr.GetInt32("ID_USER_API")
                    End If


                    obj.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")

                    If _dr("LOGIN") IsNot DBNull.Value Then
                        obj.Login = _dr.GetString("LOGIN")
                    Else
                        obj.Login = Nothing
                    End If

                    ' Unlike the list builder, this method turns NULL NOM, PRENOM and EMAIL into
                    ' String.Empty, while LOGIN, PASSWORD and the API columns still become
                    ' Nothing.
                    If _dr("NOM") IsNot DBNull.Value Then
                        obj.Nom = _dr.GetString("NOM")
                    Else
                        obj.Nom = String.Empty
                    End If

                    If _dr("PRENOM") IsNot DBNull.Value Then
                        obj.Prenom = _dr.GetString("PRENOM")
                    Else
                        obj.Prenom = String.Empty
                    End If

                    If _dr("EMAIL") IsNot DBNull.Value Then
                        obj.Email = _dr.GetString("EMAIL")
                    Else
                        obj.Email = String.Empty
                    End If

                    If _dr("PASSWORD") IsNot DBNull.Value Then
                        obj.Password = m_crypto.decryptString(_dr.GetString("PASSWORD"))
                    Else
                        obj.Password = Nothing
                    End If

                    If _dr("CLE_API") IsNot DBNull.Value Then
                        obj.CleApi = _dr.GetString("CLE_API")
                    Else
                        obj.CleApi = Nothing
                    End If
                    If _dr("PASSWORD_API") IsNot DBNull.Value Then
                        obj.PasswordApi = _dr.GetString("PASSWORD_API")
                    Else
                        obj.PasswordApi = Nothing
                    End If
                    If _dr("ID_VPS_CONFIG") IsNot DBNull.Value Then
                        obj.IdVpsConfig = CInt(_dr.GetString("ID_VPS_CONFIG"))
                    Else
                        obj.IdVpsConfig = 0
                    End If

                    If _estModeApi = False Then
                        obj.Autorisation.IdKey = _dr.GetInt32("ID_KEY")
                        obj.Autorisation.IdUtilisateur = CShort(_dr.GetInt32("ID_USER"))
                        obj.Autorisation.IsAdmin = _dr.GetBoolean("IS_ADMIN")
                        obj.Autorisation.CanShow = _dr.GetBoolean("CAN_SHOW")
                        obj.Autorisation.CanCreate = _dr.GetBoolean("CAN_CREATE")
                        obj.Autorisation.CanUpdate = _dr.GetBoolean("CAN_UPDATE")
                        obj.Autorisation.CanDelete = _dr.GetBoolean("CAN_DELETE")
                        obj.Autorisation.CanParam = _dr.GetBoolean("CAN_PARAM")
                        obj.Autorisation.CanPrint = _dr.GetBoolean("CAN_PRINT")
                        obj.Autorisation.CanFact = _dr.GetBoolean("CAN_FACT")
                        obj.Autorisation.CanShowEvt = _dr.GetBoolean("CAN_SHOW_EVT")
                        obj.Autorisation.CanCreateEvt = _dr.GetBoolean("CAN_CREATE_EVT")
                        obj.Autorisation.CanUpdateEvt = _dr.GetBoolean("CAN_UPDATE_EVT")
                        obj.Autorisation.CanDeleteEvt = _dr.GetBoolean("CAN_DELETE_EVT")
                        obj.Autorisation.CanShowItem = _dr.GetBoolean("CAN_SHOW_ITEM")
                        obj.Autorisation.CanCreateItem = _dr.GetBoolean("CAN_CREATE_ITEM")
                        obj.Autorisation.CanUpdateItem = _dr.GetBoolean("CAN_UPDATE_ITEM")
                        obj.Autorisation.CanDeleteItem = _dr.GetBoolean("CAN_DELETE_ITEM")
                        obj.Autorisation.CanShowClient = _dr.GetBoolean("CAN_SHOW_CLIENT")
                        obj.Autorisation.CanCreateClient = _dr.GetBoolean("CAN_CREATE_CLIENT")
                        obj.Autorisation.CanUpdateClient = _dr.GetBoolean("CAN_UPDATE_CLIENT")
                        obj.Autorisation.CanDeleteClient = _dr.GetBoolean("CAN_DELETE_CLIENT")
                        obj.Autorisation.CanShowChantier = _dr.GetBoolean("CAN_SHOW_CHANTIER")
                        obj.Autorisation.CanCreateChantier = _dr.GetBoolean("CAN_CREATE_CHANTIER")
                        obj.Autorisation.CanUpdateChantier = _dr.GetBoolean("CAN_UPDATE_CHANTIER")
                        obj.Autorisation.CanDeleteChantier = _dr.GetBoolean("CAN_DELETE_CHANTIER")
                        obj.Autorisation.CanPrintContratLoc = _dr.GetBoolean("CAN_PRINT_CONTRAT")
                        obj.Autorisation.CanPrintPlanning = _dr.GetBoolean("CAN_PRINT_PLANNING")
                        obj.Autorisation.CanPrintRapport = _dr.GetBoolean("CAN_PRINT_RAPPORT")
                        obj.Autorisation.CanFactTarifItem = _dr.GetBoolean("CAN_FACT_ITEM")
                        obj.Autorisation.CanFactTarifEvt = _dr.GetBoolean("CAN_FACT_EVT")
                        obj.Autorisation.CanFactLigneManuelle = _dr.GetBoolean("CAN_FACT_LIGNE_MANU")
                        obj.Autorisation.CanFactPeriodeNonFacturee = _dr.GetBoolean("CAN_FACT_NON_FACTU")
                        obj.Autorisation.CanFactCaution = _dr.GetBoolean("CAN_FACT_CAUTION")
                    End If
                End While
            End If
            Return obj
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' VALUES without a column list binds by position, so the parameter order in this text must
    ''' follow the table's column order. The order of the AddWithValue calls below does not matter
    ''' because parameters are matched by name. Returns the new key and also writes it back into
    ''' value.
    ''' </summary>
    Public Shared Function Insert(value As CoreStd.Utilisateur, _estModeApi As Boolean) As Integer

        If _estModeApi = False Then
            Sql = "INSERT INTO `user` VALUES (@ID_USER,@ID_USER_REGISTER,@ID_USER_API,@NOM,@PRENOM,@LOGIN,@EMAIL,@PASSWORD,@CLE_API,@PASSWORD_API,@ID_VPS_CONFIG)"
        Else
            ' MODE _ESTMODEAPI = TRUE
            Sql = "INSERT INTO `user_api` VALUES (@ID_USER,@ID_USER_REGISTER,@ID_USER_LOGICIEL,@NOM,@PRENOM,@LOGIN,@EMAIL,@PASSWORD,@CLE_API,@PASSWORD_API,@ID_VPS_CONFIG)"
        End If

        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            ' The caller's id is ignored: ID_USER is sent as null, and the key actually stored is
            ' read back afterwards through GetLastInsertId.
            cmd.Parameters.AddWithValue("@ID_USER", Nothing)
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            If _estModeApi = False Then
                cmd.Parameters.AddWithValue("@ID_USER_API", value.IdUserApi)
                cmd.Parameters("@ID_USER_API").Direction = ParameterDirection.Input
            Else
                cmd.Parameters.AddWithValue("@ID_USER_LOGICIEL", value.IdUserLogiciel)
                cmd.Parameters("@ID_USER_LOGICIEL").Direction = ParameterDirection.Input
            End If

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters("@NOM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters("@PRENOM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LOGIN", value.Login)
            cmd.Parameters("@LOGIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EMAIL", value.Email)
            cmd.Parameters("@EMAIL").Direction = ParameterDirection.Input
            ' The plain Password is encrypted before storage, the counterpart of decryptString in
            ' the readers.
            cmd.Parameters.AddWithValue("@PASSWORD", m_crypto.EncryptString(value.Password))
            cmd.Parameters("@PASSWORD").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLE_API", value.CleApi)
            cmd.Parameters("@CLE_API").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PASSWORD_API", value.PasswordApi)
            cmd.Parameters("@PASSWORD_API").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_VPS_CONFIG", value.IdVpsConfig)
            cmd.Parameters("@ID_VPS_CONFIG").Direction = ParameterDirection.Input

            cmd.ExecuteNonQuery()

            ' LAST_INSERT_ID() is kept per connection, so it has to be read on this same conn. The
            ' id of the other kind is then reset to 0 on value; for example, a new software user
            ' given key 42 ends with IdUserLogiciel 42 and IdUserApi 0.
            If _estModeApi = False Then
                value.IdUserLogiciel = GetLastInsertId(conn, m_NomTableUser)
                value.IdUserApi = 0
            Else
                value.IdUserApi = GetLastInsertId(conn, m_NomTableUserAPI)
                value.IdUserLogiciel = 0
            End If

            ' The rights row is inserted only after the user row because it needs the new id.
            ' CShort throws OverflowException if that id exceeds 32767, and by then the user row
            ' is already written.
            If _estModeApi = False Then
                'On insere la ligne de droit avec l'id Utilisateur 
                value.Autorisation.IdUtilisateur = CShort(value.IdUserLogiciel)
                UtilisateurDroitData.Insert(value.Autorisation)
            End If

            ' The result is the key of the table just written: IdUserApi in API mode,
            ' IdUserLogiciel otherwise.
            Return If(_estModeApi, value.IdUserApi, value.IdUserLogiciel)
        Catch mysqlEx As MySqlException
            Throw New Exception("Error request inserting Utilisateur to Database: " & mysqlEx.Message)
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Every column is rewritten from value, including PASSWORD, which is encrypted again, so
    ''' value.Password must hold the plain password as the readers return it. The row is chosen by
    ''' IdUserLogiciel in non-API mode and by IdUserApi in API mode.
    ''' </summary>
    Public Shared Function Update(value As CoreStd.Utilisateur, _estModeApi As Boolean) As Integer

        If _estModeApi = False Then
            Sql = "UPDATE `user` SET `ID_USER_REGISTER` = @ID_USER_REGISTER,`ID_USER_API` = @ID_USER_API,`NOM` = @NOM,`PRENOM` = @PRENOM, `LOGIN` = @LOGIN,`EMAIL` = @EMAIL,`PASSWORD` = @PASSWORD,`CLE_API` = @CLE_API,`PASSWORD_API` = @PASSWORD_API,`ID_VPS_CONFIG` = @ID_VPS_CONFIG WHERE `ID_USER` = @ID_USER"
        Else
            Sql = "UPDATE `user_api` SET `ID_USER_REGISTER` = @ID_USER_REGISTER,`ID_USER_LOGICIEL` = @ID_USER_LOGICIEL,`NOM` = @NOM,`PRENOM` = @PRENOM, `LOGIN` = @LOGIN,`EMAIL` = @EMAIL,`PASSWORD` = @PASSWORD,`CLE_API` = @CLE_API,`PASSWORD_API` = @PASSWORD_API,`ID_VPS_CONFIG` = @ID_VPS_CONFIG WHERE `ID_USER` = @ID_USER"
        End If

        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)

            If _estModeApi = False Then
                cmd.Parameters.AddWithValue("@ID_USER", value.IdUserLogiciel)
                cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input
                cmd.Parameters.AddWithValue("@ID_USER_API", value.IdUserApi)
                cmd.Parameters("@ID_USER_API").Direction = ParameterDirection.Input
            Else
                cmd.Parameters.AddWithValue("@ID_USER", value.IdUserApi)
                cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input
                cmd.Parameters.AddWithValue("@ID_USER_LOGICIEL", value.IdUserLogiciel)
                cmd.Parameters("@ID_USER_LOGICIEL").Direction = ParameterDirection.Input
            End If

            cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
            cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@NOM", value.Nom)
            cmd.Parameters("@NOM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PRENOM", value.Prenom)
            cmd.Parameters("@PRENOM").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@LOGIN", value.Login)
            cmd.Parameters("@LOGIN").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@EMAIL", value.Email)
            cmd.Parameters("@EMAIL").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PASSWORD", m_crypto.EncryptString(value.Password))
            cmd.Parameters("@PASSWORD").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@CLE_API", value.CleApi)
            cmd.Parameters("@CLE_API").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@PASSWORD_API", value.PasswordApi)
            cmd.Parameters("@PASSWORD_API").Direction = ParameterDirection.Input
            cmd.Parameters.AddWithValue("@ID_VPS_CONFIG", value.IdVpsConfig)
            cmd.Parameters("@ID_VPS_CONFIG").Direction = ParameterDirection.Input


            ' ExecuteNonQuery returns the affected row count. In non-API mode it is then replaced
            ' by the result of UtilisateurDroitData.Update, so the caller sees the rights update's
            ' result, not the user row count.
            Dim state As Integer = cmd.ExecuteNonQuery()

            If _estModeApi = False Then
                state = UtilisateurDroitData.Update(value.Autorisation)
            End If

            Return state

        Catch mysqlEx As MySqlException
            Throw New Exception("Error request update Utilisateur to Database: " & mysqlEx.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by IdUserLogiciel or IdUserApi depending on mode. In non-API mode the rights row is
    ''' removed afterwards through value.Autorisation, so value must carry the rights it was loaded
    ''' with, and the returned count is the rights delete's result.
    ''' </summary>
    Public Shared Function Delete(value As CoreStd.Utilisateur, _estModeApi As Boolean) As Integer

        If _estModeApi = False Then
            Sql = "DELETE FROM `user` WHERE `ID_USER` = @ID_USER "
        Else
            Sql = "DELETE FROM `user_api` WHERE `ID_USER` = @ID_USER "
        End If

        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            If _estModeApi = False Then
                cmd.Parameters.AddWithValue("@ID_USER", value.IdUserLogiciel)
            Else
                cmd.Parameters.AddWithValue("@ID_USER", value.IdUserApi)
            End If
            cmd.Parameters("@ID_USER").Direction = ParameterDirection.Input

            Dim state As Integer = cmd.ExecuteNonQuery()

            If _estModeApi = False Then
                state = UtilisateurDroitData.Delete(value.Autorisation)
            End If

            Return state

        Catch mysqlEx As MySqlException
            Throw New Exception("Error request delete Utilisateur to Database: " & mysqlEx.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Returns one more than the highest ID_USER; for example, a top id of 41 gives 42. An empty
    ''' table leaves the loop unrun and returns 0.
    ''' </summary>
    Public Shared Function GetMaxId(_estModeApi As Boolean) As Integer
        Dim maxId As Integer

        If _estModeApi = False Then
            Sql = "SELECT `ID_USER` + 1 AS MAX_ID FROM " & m_NomTableUser & " ORDER BY `ID_USER` DESC LIMIT 1"
        Else
            Sql = "SELECT `ID_USER` + 1 AS MAX_ID FROM " & m_NomTableUserAPI & " ORDER BY `ID_USER` DESC LIMIT 1"
        End If

        Try
            If _estModeApi = True Then
                conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
            Else
                conn = ModuleConnectManager.InitialiseConnectionInXmlFile(True)
            End If
            cmd = ModuleConnectManager.CreateCommande(conn, Sql)
            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
            While dr.Read()
                maxId = dr.GetInt32("MAX_ID")
            End While

            Return maxId

        Catch mysqlEx As MySqlException
            Throw New Exception("Error request getmaxid Utilisateur to Database: " & mysqlEx.ToString())
        Finally
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Must receive the connection that ran the INSERT, since LAST_INSERT_ID() is kept per
    ''' connection. The FROM clause makes MySQL return one row per table row, all with the same
    ''' value, so the loop just keeps overwriting lastId. A Nothing connection or no rows gives 0.
    ''' </summary>
    Public Shared Function GetLastInsertId(_conn As MySql.Data.MySqlClient.MySqlConnection, _tableName As String) As Integer
        Dim lastId As Integer = 0
        Dim Sql As String = "SELECT LAST_INSERT_ID() AS LAST_ID FROM " & _tableName

        Try
            If _conn IsNot Nothing Then
                Dim dr As MySqlDataReader = ModuleConnectManager.ExecuteSelectRequete(ModuleConnectManager.CreateCommande(_conn, Sql))
                While dr.Read
                    lastId = dr.GetInt32("LAST_ID")
                End While
            End If

            Return lastId

        Catch mysqlEx As MySqlException
            Throw New Exception("Error request GetLastInsertUserId to Database: " & mysqlEx.ToString())
        Finally
            ' The Finally acts on the per-thread conn field, not on _conn; when Insert calls this
            ' method, both refer to the same connection.
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
End Class
