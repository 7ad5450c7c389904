' Stores user registration records in a MySQL table and reads and writes a local, encrypted XML
' user configuration file. InsertUserRegister and UpdateUserRegister run the same retry loop. That
' loop is driven by the counter m_nbTentativeConnection, checked against
' m_nbTentativeConnectionMax, and it works on conn and cmd, which are not declared in these
' methods and so are shared between calls. The XML readers use the per-user copy under
' LocalApplicationData when it exists, otherwise the copy in the application's Installer folder,
' and pass every matched value through CryptoTools.decryptString. The XML writers load only the
' per-user copy, replace matching elements with EncryptString output and save the file in place.
' Readers report failure with -1, an empty string or Nothing, and writers report it with False.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.Io

Imports System.Collections.Generic
Imports galrarix.soltetia.CoreStd

Partial Public Class InstallerData

    ''' <summary>
    ''' Inserts _value as a new row and returns the same instance, with IdUserRegister set from
    ''' GetLastInsertId on the connection that ran the insert. If DemandeRetryTestConnexionBdd
    ''' declines a retry, nothing is written and _value comes back with its IdUserRegister
    ''' unchanged.
    ''' </summary>
    Public Shared Function InsertUserRegister(ByVal _value As galrarix.soltetia.CoreStd.UserRegister) As galrarix.soltetia.CoreStd.UserRegister


        ' Only MySqlException is caught, and it is rethrown as a plain Exception whose message
        ' holds the MySQL text. Any other exception type reaches the caller as it is, after the
        ' Finally block has run.
        Try

            ' Each pass first sets i_retry to False, so the loop runs again only when a failure
            ' branch or an accepted retry sets it back to True.
            Dim i_retry As Boolean = True
            While (i_retry)
                i_retry = False

                ' The attempt counter is shared by insert and update. Below the maximum, each
                ' failed open or failed check adds one. At the maximum,
                ' DemandeRetryTestConnexionBdd decides whether to reset it to 0 and start again,
                ' or to leave the loop without writing.
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then  ' si premiere tentative on essaie de se connecter

                    ' initialisation de la connection
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    ' A Nothing connection and a connection that is not Open both count as one
                    ' failed attempt, in the Else branch below.
                    If IsNothing(conn) = False AndAlso conn.State = ConnectionState.Open Then
                        ' connection ok

                        ModuleConnectManager.FermeConnection(conn)
                        ' The first connection only serves to prove the server can be reached; the
                        ' command is built on this second connection, whose state is checked by
                        ' VerifyEtatConnexion further down.
                        conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)   ' force premier element de la liste de connection dont on est sur

                        ' The statement names no columns, so its 27 placeholders are matched to
                        ' the table's columns by position. Adding, removing or reordering a table
                        ' column means changing this list in the same order.
                        Sql = "insert into " & m_NomTableUserRegister & " values (@id,@login,@password,@statut,@raison_social,@siret,@nom,@prenom,@civilite,@adresse,@cp, " _
               & " @ville,@tel1,@tel2,@email_principal, @email_secondaire,@email_confirmee,@site_web,@domaine_utilisation, " _
               & " @est_user_valide,@date_enregistrement,@date_derniere_connexion,@nb_connexion,@compte_supprimer,@date_suppression,@cle_api,@password_api)"

                        ' The command and its parameters are built before the connection check, so
                        ' a failed check rebuilds all of them on the next pass.
                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        ' No id is taken from _value for the insert. The stored key is read back
                        ' after execution by GetLastInsertId.
                        cmd.Parameters.AddWithValue("@id", Nothing)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input

                        ' Parameters are bound by name, so each name must match a placeholder in
                        ' Sql exactly. Setting Direction to Input repeats the ADO.NET default.
                        cmd.Parameters.AddWithValue("@login", _value.Login)
                        cmd.Parameters("@login").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password", _value.Password)
                        cmd.Parameters("@password").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@statut", _value.StatutUser)
                        cmd.Parameters("@statut").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@raison_social", _value.RaisonSocial)
                        cmd.Parameters("@raison_social").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@siret", _value.SIRET)
                        cmd.Parameters("@siret").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@nom", _value.Nom)
                        cmd.Parameters("@nom").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@prenom", _value.Prenom)
                        cmd.Parameters("@prenom").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@civilite", _value.Civilite)
                        cmd.Parameters("@civilite").Direction = ParameterDirection.Input

                        ' The adresse column is filled from the Rue property.
                        cmd.Parameters.AddWithValue("@adresse", _value.Rue)
                        cmd.Parameters("@adresse").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@cp", _value.CP)
                        cmd.Parameters("@cp").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@ville", _value.Ville)
                        cmd.Parameters("@ville").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@tel1", _value.Tel1)
                        cmd.Parameters("@tel1").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@tel2", _value.Tel2)
                        cmd.Parameters("@tel2").Direction = ParameterDirection.Input

                        ' Email1 goes to email_principal and Email2 to email_secondaire.
                        ' UpdateXMLInfosRegisterUser also stores Email1 as RegisterUserMail.
                        cmd.Parameters.AddWithValue("@email_principal", _value.Email1)
                        cmd.Parameters("@email_principal").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email_secondaire", _value.Email2)
                        cmd.Parameters("@email_secondaire").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email_confirmee", _value.EmailConfirmee)
                        cmd.Parameters("@email_confirmee").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@site_web", _value.SiteWeb)
                        cmd.Parameters("@site_web").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@domaine_utilisation", _value.DomaineUtilisation)
                        cmd.Parameters("@domaine_utilisation").Direction = ParameterDirection.Input


                        cmd.Parameters.AddWithValue("@est_user_valide", _value.EstUserValide)
                        cmd.Parameters("@est_user_valide").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@date_enregistrement", _value.DateEnregistrement)
                        cmd.Parameters("@date_enregistrement").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@date_derniere_connexion", _value.DateDerniereConnexion)
                        cmd.Parameters("@date_derniere_connexion").Direction = ParameterDirection.Input

                        ' NombreConnexion is copied as given; nothing here increments it.
                        cmd.Parameters.AddWithValue("@nb_connexion", _value.NombreConnexion)
                        cmd.Parameters("@nb_connexion").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", _value.CompteSupprimer)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        ' The date_suppression column takes DateSuppressionCompte.
                        cmd.Parameters.AddWithValue("@date_suppression", _value.DateSuppressionCompte)
                        cmd.Parameters("@date_suppression").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@cle_api", _value.CleApi)
                        cmd.Parameters("@cle_api").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password_api", _value.PasswordApi)
                        cmd.Parameters("@password_api").Direction = ParameterDirection.Input


                        ' When this check fails, the connection is closed, the attempt counter
                        ' grows by one and the loop starts over.
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            ' Connexion OK
                            m_nbTentativeConnection = 0  ' reinitialisation de tentative
                            ' The insert runs through ExecuteSelectRequete. The reader it returns
                            ' is closed without reading any rows, which frees the connection for
                            ' the GetLastInsertId query that follows.
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ModuleConnectManager.CloseDataReader(dr)
                            ' Recuperer ID 
                            _value.IdUserRegister = GetLastInsertId(conn, m_NomTableUserRegister)

                            i_retry = False
                            ModuleConnectManager.CloseDataReader(dr)
                        Else
                            ' probléme de connection
                            ' onretente la connection 
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            ' The failed check has already raised the counter, so after enough
                            ' failures in a row the next pass goes to the
                            ' DemandeRetryTestConnexionBdd branch.
                            i_retry = True
                        End If
                    Else
                        ' probléme de connection
                        ' onretente la connection 

                        ' ici incrementer le nb de tentative  de connection

                        m_nbTentativeConnection = m_nbTentativeConnection + 1

                        ' With a maximum of N, N failed attempts in a row lead to the
                        ' DemandeRetryTestConnexionBdd branch on the next pass.
                        i_retry = True
                    End If

                Else
                    ' ici gestion du quota de demande


                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then

                        'OK retry 
                        i_retry = True

                        'remise a zero du cmp de tentaive de connection
                        m_nbTentativeConnection = 0


                    Else
                        'pas ok pas de retry
                        ' sauvegarde local impossible car necessite connection a bddwrite pas ok

                        i_retry = False


                        ' Leaving here skips the insert. Return _value follows with no exception,
                        ' so a declined retry is told apart from success only by the id left
                        ' unset.
                        Exit While
                    End If


                End If

            End While

            ' This is the caller's own object, changed in place by the id assignment.
            Return _value
        Catch ex As MySqlException

            ' The new exception carries only the message text, not the original MySqlException.
            Throw New Exception("Error insert UserRegister to Database: " & ex.Message)
        Finally
            ' Runs on every exit: normal return, Exit While, and the rethrow above.
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function


    ''' <summary>
    ''' Overwrites every listed column of the row whose id equals _value.IdUserRegister. It returns
    ''' ExecuteNonQuery's row count, or -1 when the loop ended without running the statement. The
    ''' table name is written literally here, while the insert uses m_NomTableUserRegister.
    ''' </summary>
    Public Shared Function UpdateUserRegister(ByVal _value As galrarix.soltetia.CoreStd.UserRegister) As Integer
        Dim Sql As String = ""

        ' The whole row is replaced from _value, so a caller that changes a single field must
        ' first load the full record; any property left at its default overwrites the stored
        ' value.
        Sql = Sql & "update  `user_register` set" _
            & " `login` = @login," _
            & "`password` = @password," _
            & "`statut` = @statut, " _
            & "`raison_social` = @raison_social," _
            & "`siret` = @siret," _
            & "`nom` = @nom, " _
            & "`prenom` = @prenom," _
            & "`civilite` = @civilite," _
            & "`adresse` = @adresse, " _
            & "`cp` = @cp," _
            & "`ville` = @ville, " _
            & "`tel1` = @tel1," _
            & "`tel2` = @tel2," _
            & "`email_principal` = @email_principal, " _
            & "`email_secondaire` = @email_secondaire," _
            & "`email_confirmee` = @email_confirmee," _
            & "`site_web` = @site_web," _
            & "`domaine_utilisation` = @domaine_utilisation," _
            & "`est_user_valide` = @est_user_valide," _
            & "`date_enregistrement` = @date_enregistrement," _
            & "`date_derniere_connexion` = @date_derniere_connexion," _
            & "`nb_connexion` = @nb_connexion," _
            & "`date_suppression` = @date_suppression," _
            & "`compte_supprimer` = @compte_supprimer," _
            & "`date_suppression` = @date_suppression," _
            & "`cle_api` = @cle_api," _
            & "`password_api` = @password_api" _
            & " where `id` = @id"


        ' Same error handling as the insert: MySqlException is rewrapped, and the connection is
        ' closed in Finally.
        Try

            ' -1 stays as the result when DemandeRetryTestConnexionBdd declines a retry. It is
            ' distinct from 0, which ExecuteNonQuery returns when no row has the given id.
            Dim i_nbRowUpdate As Integer = -1

            Dim i_retry As Boolean = True
            While (i_retry)
                i_retry = False

                ' The counter is the same field the insert uses, so failures counted in one method
                ' carry over into the other.
                If (m_nbTentativeConnection < m_nbTentativeConnectionMax) Then  ' si premiere tentative on essaie de se connecter

                    ' initialisation de la connection
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)

                    ' Unlike the insert, the command is built on this first connection without
                    ' closing and reopening it.
                    If IsNothing(conn) = False AndAlso conn.State = ConnectionState.Open Then
                        ' connection ok

                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)
                        ' The id is the only value in the where clause, so an IdUserRegister of 0
                        ' or a stale value updates nothing and gives 0.
                        cmd.Parameters.AddWithValue("@id", _value.IdUserRegister)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@login", _value.Login)
                        cmd.Parameters("@login").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password", _value.Password)
                        cmd.Parameters("@password").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@statut", _value.StatutUser)
                        cmd.Parameters("@statut").Direction = ParameterDirection.Input


                        cmd.Parameters.AddWithValue("@raison_social", _value.RaisonSocial)
                        cmd.Parameters("@raison_social").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@siret", _value.SIRET)
                        cmd.Parameters("@siret").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@nom", _value.Nom)
                        cmd.Parameters("@nom").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@prenom", _value.Prenom)
                        cmd.Parameters("@prenom").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@civilite", _value.Civilite)
                        cmd.Parameters("@civilite").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@adresse", _value.Rue)
                        cmd.Parameters("@adresse").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@cp", _value.CP)
                        cmd.Parameters("@cp").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@ville", _value.Ville)
                        cmd.Parameters("@ville").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@tel1", _value.Tel1)
                        cmd.Parameters("@tel1").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@tel2", _value.Tel2)
                        cmd.Parameters("@tel2").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email_principal", _value.Email1)
                        cmd.Parameters("@email_principal").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email_secondaire", _value.Email2)
                        cmd.Parameters("@email_secondaire").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@email_confirmee", _value.EmailConfirmee)
                        cmd.Parameters("@email_confirmee").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@site_web", _value.SiteWeb)
                        cmd.Parameters("@site_web").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@domaine_utilisation", _value.DomaineUtilisation)
                        cmd.Parameters("@domaine_utilisation").Direction = ParameterDirection.Input


                        cmd.Parameters.AddWithValue("@est_user_valide", _value.EstUserValide)
                        cmd.Parameters("@est_user_valide").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@date_enregistrement", _value.DateEnregistrement)
                        cmd.Parameters("@date_enregistrement").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@date_derniere_connexion", _value.DateDerniereConnexion)
                        cmd.Parameters("@date_derniere_connexion").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@nb_connexion", _value.NombreConnexion)
                        cmd.Parameters("@nb_connexion").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compte_supprimer", _value.CompteSupprimer)
                        cmd.Parameters("@compte_supprimer").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@date_suppression", _value.DateSuppressionCompte)
                        cmd.Parameters("@date_suppression").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@cle_api", _value.CleApi)
                        cmd.Parameters("@cle_api").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@password_api", _value.PasswordApi)
                        cmd.Parameters("@password_api").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            ' A successful check resets the counter, so later calls start again
                            ' with the full number of attempts.
                            m_nbTentativeConnection = 0  ' reinitialisation de tentative
                            ' Connexion OK
                            i_nbRowUpdate = cmd.ExecuteNonQuery()

                            i_retry = False
                        Else
                            ' With a maximum of N, N failures in a row lead to the
                            ' DemandeRetryTestConnexionBdd branch on the next pass.
                            m_nbTentativeConnection = m_nbTentativeConnection + 1
                            ' probléme de connection
                            ' onretente la connection 
                            i_retry = True
                        End If
                    Else
                        ' probléme de connection
                        ' onretente la connection 

                        ' ici incrementer le nb de tentative  de connection

                        m_nbTentativeConnection = m_nbTentativeConnection + 1

                        ' A connection that failed to open also counts toward the shared maximum.
                        i_retry = True
                    End If

                Else
                    ' ici gestion du quota de demande


                    If ModuleConnectManager.DemandeRetryTestConnexionBdd() Then

                        'OK retry 
                        i_retry = True

                        'remise a zero du cmp de tentaive de connection
                        m_nbTentativeConnection = 0


                    Else
                        'pas ok pas de retry
                        ' sauvegarde local impossible car necessite connection a bddwrite pas ok

                        i_retry = False


                        ' Leaves the loop with i_nbRowUpdate still -1.
                        Exit While
                    End If


                End If

            End While
            ' Row count from ExecuteNonQuery, or -1 when nothing was run.
            Return i_nbRowUpdate

        Catch ex As MySqlException

            ' Other exception types are not caught and reach the caller unchanged.
            Throw New Exception("Error update UserRegister update to Database: " & ex.Message)
        Finally
            ' Closes whatever connection conn refers to at that point, on every exit path.
            ModuleConnectManager.FermeConnection(conn)

        End Try

    End Function

    ''' <summary>
    ''' Returns the decrypted integer in the last RegisterUserId element found. It returns 0 when no
    ''' such element exists, and -1 when a value does not parse or anything throws, such as a
    ''' missing file, malformed XML or a decryption error.
    ''' </summary>
    Public Shared Function GetXMLInfosRegisterUserId() As Integer
        Dim xmlReader As XmlTextReader = Nothing
        Try
            ' A new CryptoTools instance is created on each call; every matched element text goes
            ' through its decryptString.
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools

            ' The per-user path is built under LocalApplicationData with a backslash-separated
            ' subfolder, the same path that the XML writers in this class load and save.
            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")


            ' Stays 0 when the document has no RegisterUserId element.
            Dim idUser As Integer = 0
            Dim FieldValue As String = String.Empty
            Dim valueCryptly As Integer = 0

            ' Fallback to the copy in the Installer folder under the application directory. The
            ' writers have no such fallback, so until the per-user copy exists, readers see the
            ' installer copy and writers fail.
            If Not System.IO.File.Exists(LocalUserConfigXmlPath) Then
                xmlReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\" & "LocaPlanning.User.Config.xml")
            Else
                xmlReader = New XmlTextReader(LocalUserConfigXmlPath)
            End If
            ' With no resolver, external DTDs and entities named in the file are not fetched.
            xmlReader.XmlResolver = Nothing


            ' The whole document is scanned, so when several elements share the name, the last one
            ' read wins.
            Do While (xmlReader.Read())
                If (xmlReader.NodeType = XmlNodeType.Element) Then


                    ' The name check is exact and case-sensitive and matches the element at any
                    ' depth.
                    If xmlReader.Name = "RegisterUserId" Then
                        ' A decrypted value that is not an integer ends the scan at once: the
                        ' reader is closed and -1 is returned, even if a later element would
                        ' parse.
                        If Not Integer.TryParse(currentCryptoTools.decryptString(xmlReader.ReadElementString()), valueCryptly) Then
                            xmlReader.Close()
                            Return -1
                        End If
                        idUser = valueCryptly

                    End If

                End If
            Loop

            ' Closes the reader on the normal path; the Catch block closes it when an exception is
            ' raised.
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If

            ' The last parsed value, or 0 when none was found.
            Return idUser


        Catch ex As Exception
            ' Any exception, including a missing installer copy, becomes -1 after the reader is
            ' closed.
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If
            Return -1

        End Try

    End Function


    ''' <summary>
    ''' Returns the decrypted text of the last element named _nomChamp, matched at any depth. An
    ''' empty string comes back both when no element matches and when anything throws, so callers
    ''' cannot tell those cases apart from an element that is really empty.
    ''' </summary>
    Public Shared Function GetGenericXMLChampString(_nomChamp As String) As String
        Dim xmlReader As XmlTextReader = Nothing
        Try
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools


            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")

            ' Holds the decrypted text of the current match, which is copied into value.
            Dim valueCryptly As String = String.Empty
            ' Stays empty when no element matches.
            Dim value As String = String.Empty

            If Not System.IO.File.Exists(LocalUserConfigXmlPath) Then
                xmlReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\" & "LocaPlanning.User.Config.xml")
            Else

                xmlReader = New XmlTextReader(LocalUserConfigXmlPath)
            End If
            xmlReader.XmlResolver = Nothing
            Do While (xmlReader.Read())
                If (xmlReader.NodeType = XmlNodeType.Element) Then

                    ' _nomChamp is compared case-sensitively with the element's name.
                    If xmlReader.Name = _nomChamp Then
                        ' The decrypted text is returned without parsing, so any type conversion
                        ' is left to the caller.
                        valueCryptly = currentCryptoTools.decryptString(xmlReader.ReadElementString())
                        value = valueCryptly
                    End If
                End If
            Loop

            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If

            ' Last match wins, in the same way as in GetXMLInfosRegisterUserId.
            Return value

        Catch ex As Exception
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If
            ' Any failure, including decryption, gives an empty string.
            Return String.Empty

        End Try

    End Function


    ''' <summary>
    ''' Reads the NbTrial count using the same rules as GetXMLInfosRegisterUserId: 0 when the
    ''' element is absent, and -1 on a parse failure or any exception.
    ''' </summary>
    Public Shared Function GetXMLInfosRegisterNbTrial() As Integer
        Dim xmlReader As XmlTextReader = Nothing
        Try
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools

            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")


            ' Stays 0 when the document has no NbTrial element.
            Dim newNbTrial As Integer = 0
            Dim FieldValue As String = String.Empty
            Dim valueCryptly As Integer = 0

            If Not System.IO.File.Exists(LocalUserConfigXmlPath) Then
                xmlReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\" & "LocaPlanning.User.Config.xml")
            Else

                xmlReader = New XmlTextReader(LocalUserConfigXmlPath)
            End If
            xmlReader.XmlResolver = Nothing

            Do While (xmlReader.Read())
                If (xmlReader.NodeType = XmlNodeType.Element) Then
                    If xmlReader.Name = "NbTrial" Then
                        ' A bad value returns -1 at once; the reader is closed first because the
                        ' early return skips the close below.
                        If Not Integer.TryParse(currentCryptoTools.decryptString(xmlReader.ReadElementString()), valueCryptly) Then
                            xmlReader.Close()
                            Return -1
                        End If
                        ' For example, if the decrypted text is "3", this sets the count to 3.
                        newNbTrial = valueCryptly
                    End If
                End If
            Loop

            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If

            ' The last NbTrial value parsed, or 0 when none was found.
            Return newNbTrial

        Catch ex As Exception
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If
            ' -1 here means the file could not be read or a value could not be decrypted.
            Return -1

        End Try


    End Function


    ''' <summary>
    ''' Writes _nb, encrypted as its decimal text, into every NbTrial element that is a grandchild
    ''' of the root, then saves the file. It returns True after saving even when no NbTrial element
    ''' was found, and False on any exception.
    ''' </summary>
    Public Shared Function UpdateXMLInfosRegisterNbTrial(ByVal _nb As Integer) As Boolean
        Try
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools

            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")


            Dim xmlDocument As XmlDocument
            xmlDocument = New XmlDocument
            ' Only the per-user copy is loaded. If it does not exist, Load throws and the method
            ' returns False without falling back to the installer copy.
            xmlDocument.Load(LocalUserConfigXmlPath)

            Dim GlobalNode As XmlNode = xmlDocument.DocumentElement

            ' Only elements exactly two levels below the root are visited, while the readers match
            ' NbTrial at any depth.
            For Each ChildNode As XmlNode In GlobalNode.ChildNodes
                ' Children without their own child nodes are skipped, since they cannot hold an
                ' NbTrial element.
                If ChildNode.HasChildNodes Then
                    For Each element As XmlNode In ChildNode.ChildNodes
                        If element.Name = "NbTrial" Then
                            ' For example, 3 is stored as the encryption of "3", which
                            ' GetXMLInfosRegisterNbTrial decrypts and parses back to 3.
                            element.InnerText = currentCryptoTools.EncryptString(_nb.ToString())
                        End If
                    Next
                End If

            Next

            ' The whole document is written back over the same file, keeping all other elements as
            ' loaded.
            xmlDocument.Save(LocalUserConfigXmlPath)
            Return True
        Catch ex As Exception
            ' Any load, encryption or save failure is reported only as False.
            Return False

        End Try


    End Function


    ''' <summary>
    ''' Builds a UserRegister from the XML file, for use without a database. Elements that are
    ''' absent leave the defaults of a new UserRegister. It returns Nothing when anything throws
    ''' outside the inner date Try blocks.
    ''' </summary>
    Public Shared Function GetXMLInfosRegisterUserForOffline() As UserRegister
        Dim xmlReader As XmlTextReader = Nothing
        Try
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools


            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")


            Dim FieldValue As String = String.Empty
            ' Receives the parsed RegisterUserId value.
            Dim valueCryptly As Integer = 0

            ' The licence fields are assigned through newRu.Licence, so if a new UserRegister has
            ' Licence set to Nothing, the first licence element throws and the method returns
            ' Nothing.
            Dim newRu As New UserRegister

            If Not System.IO.File.Exists(LocalUserConfigXmlPath) Then
                xmlReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\" & "LocaPlanning.User.Config.xml")
            Else

                xmlReader = New XmlTextReader(LocalUserConfigXmlPath)
            End If
            xmlReader.XmlResolver = Nothing
            Do While (xmlReader.Read())
                If (xmlReader.NodeType = XmlNodeType.Element) Then


                    If xmlReader.Name = "RegisterUserId" Then

                        ' An id that does not parse becomes 1 here, whereas
                        ' GetXMLInfosRegisterUserId returns -1 in the same case.
                        If Not Integer.TryParse(currentCryptoTools.decryptString(xmlReader.ReadElementString()), valueCryptly) Then
                            newRu.IdUserRegister = 1
                        Else
                            newRu.IdUserRegister = valueCryptly
                        End If


                    End If

                    ' Each field is checked in turn against the same current element name, so at
                    ' most one branch matches a given element.
                    If xmlReader.Name = "RegisterUserLogin" Then
                        newRu.Login = currentCryptoTools.decryptString(xmlReader.ReadElementString)
                    End If

                    If xmlReader.Name = "RegisterUserPwd" Then
                        newRu.Password = currentCryptoTools.decryptString(xmlReader.ReadElementString)
                    End If
                    ' Only the first email is kept in the XML.
                    If xmlReader.Name = "RegisterUserMail" Then
                        newRu.Email1 = currentCryptoTools.decryptString(xmlReader.ReadElementString)

                    End If
                    ' The licence number is stored as decrypted text, with no format check.
                    If xmlReader.Name = "RegisterUserKY" Then
                        newRu.Licence.NumLicence = currentCryptoTools.decryptString(xmlReader.ReadElementString)
                    End If

                    ' The licence expiration date uses the unpadded year-month-day text written by
                    ' UpdateXMLInfosRegisterUser.
                    If xmlReader.Name = "RegisterUserDKY" Then
                        ' 2000-01-01 is kept whenever the text cannot be turned into a valid date.
                        Dim currentDate As New DateTime(2000, 01, 1)
                        Dim strDate As String = currentCryptoTools.decryptString(xmlReader.ReadElementString)
                        Try

                            ' Text with fewer or more than three dash-separated parts skips
                            ' parsing and keeps the default date.
                            Dim parts = strDate.Split("-"c)

                            If parts.Count = 3 Then
                                ' Each part is converted from String to Integer implicitly; a
                                ' non-numeric part throws, the inner Catch swallows the error, and
                                ' the default date stays.
                                Dim day As Integer = parts(2)
                                Dim month As Integer = parts(1)
                                Dim year As Integer = parts(0)

                                ' A day or month out of range makes the DateTime constructor
                                ' throw, which the inner Catch also absorbs.
                                If month > 0 AndAlso month > 0 Then currentDate = New DateTime(year, month, day)
                            End If

                        Catch ex As Exception
                        End Try
                        ' Always set: either the parsed date or the default.
                        newRu.Licence.DateExpiration = currentDate

                    End If

                    ' The date stamped by UpdateXMLInfosRegisterUser when it saves, parsed with
                    ' the same rules as RegisterUserDKY.
                    If xmlReader.Name = "RegisterUserLCV" Then

                        Dim currentDate As New DateTime(2000, 01, 1)
                        Dim strDate As String = currentCryptoTools.decryptString(xmlReader.ReadElementString)
                        Try

                            Dim parts = strDate.Split("-"c)

                            If parts.Count = 3 Then
                                Dim day As Integer = parts(2)
                                Dim month As Integer = parts(1)
                                Dim year As Integer = parts(0)

                                If month > 0 AndAlso month > 0 Then currentDate = New DateTime(year, month, day)
                            End If

                        Catch ex As Exception
                        End Try

                        ' Set to the parsed date or to the 2000-01-01 default.
                        newRu.DateDerniereConnexionValideInXml = currentDate

                    End If

                End If
            Loop

            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If

            ' Fields with no matching element keep the default values of a new UserRegister.
            Return newRu

        Catch ex As Exception
            If Not xmlReader Is Nothing Then
                xmlReader.Close()
            End If
            ' Nothing here means the file could not be read or a field could not be decrypted.
            Return Nothing

        End Try

    End Function


    ''' <summary>
    ''' Writes _user's id, email, login and password into matching elements that are grandchildren
    ''' of the root, resets NbTrial, stamps RegisterUserLCV with today's date, and updates the
    ''' licence fields only when they hold values. Only elements already present are changed, and
    ''' any exception, including a missing per-user file, gives False.
    ''' </summary>
    Public Shared Function UpdateXMLInfosRegisterUser(ByVal _user As UserRegister) As Boolean
        Try
            Dim currentCryptoTools As New galrarix.soltetia.CoreStd.CryptoTools

            Dim LocalUserConfigXmlPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")


            Dim xmlDocument As XmlDocument
            xmlDocument = New XmlDocument
            ' As in UpdateXMLInfosRegisterNbTrial, only the per-user copy is loaded, with no
            ' fallback to the installer copy.
            xmlDocument.Load(LocalUserConfigXmlPath)

            Dim GlobalNode As XmlNode = xmlDocument.DocumentElement

            ' Elements are matched only at depth two under the root.
            For Each ChildNode As XmlNode In GlobalNode.ChildNodes
                If ChildNode.HasChildNodes Then
                    For Each element As XmlNode In ChildNode.ChildNodes

                        If element.Name = "RegisterUserId" Then
                            ' The id is written as its decimal text, which
                            ' GetXMLInfosRegisterUserForOffline parses back to an integer.
                            element.InnerText = currentCryptoTools.EncryptString(_user.IdUserRegister.ToString)
                        End If
                        If element.Name = "RegisterUserMail" Then
                            element.InnerText = currentCryptoTools.EncryptString(_user.Email1)
                        End If
                        If element.Name = "RegisterUserLogin" Then
                            element.InnerText = currentCryptoTools.EncryptString(_user.Login)
                        End If
                        If element.Name = "RegisterUserPwd" Then
                            ' The password is stored through EncryptString, in the same way as
                            ' every other field.
                            element.InnerText = currentCryptoTools.EncryptString(_user.Password)
                        End If

                        If element.Name = "NbTrial" Then
                            element.InnerText = currentCryptoTools.EncryptString("0") ' not replenished (Not saved in base, but in the xml) Need to restart Trial
                        End If

                        If element.Name = "RegisterUserLCV" Then

                            ' Year, month and day are joined with dashes and not padded; this is
                            ' the three-part form that GetXMLInfosRegisterUserForOffline splits
                            ' back into a date. Date.Now gives local time.
                            Dim DtString = Date.Now.Year & "-" & Date.Now.Month & "-" & Date.Now.Day
                            element.InnerText = currentCryptoTools.EncryptString(DtString)

                        End If

                        'RegisterUserKY
                        If element.Name = "RegisterUserKY" Then
                            ' A Nothing licence, a Nothing number or an empty number leaves the
                            ' stored RegisterUserKY element as it was.
                            If Not _user.Licence Is Nothing Then
                                If Not _user.Licence.NumLicence Is Nothing Then
                                    If _user.Licence.NumLicence = "" Then
                                        'not update if empty

                                    Else
                                        element.InnerText = currentCryptoTools.EncryptString(_user.Licence.NumLicence)
                                    End If
                                End If

                            End If
                        End If
                        'end RegisterUserKY

                        'RegisterUserDKY
                        If element.Name = "RegisterUserDKY" Then
                            ' The expiration date is nullable; when it is Nothing or has no value,
                            ' the stored RegisterUserDKY element is left as it was.
                            If Not _user.Licence Is Nothing AndAlso Not _user.Licence.DateExpiration Is Nothing AndAlso _user.Licence.DateExpiration.HasValue Then
                                ' Same unpadded year-month-day form as RegisterUserLCV, so the
                                ' reader's three-part split applies to it.
                                Dim DtString = _user.Licence.DateExpiration.Value.Year & "-" & _user.Licence.DateExpiration.Value.Month & "-" & _user.Licence.DateExpiration.Value.Day
                                element.InnerText = currentCryptoTools.EncryptString(DtString)
                            End If
                        End If
                        'end RegisterUserDKY

                    Next
                End If

            Next

            ' Saving rewrites the whole file; an exception raised before this point leaves the
            ' file on disk unchanged.
            xmlDocument.Save(LocalUserConfigXmlPath)
            Return True
        Catch ex As Exception
            ' Load, encryption and save failures all end here as False, with no detail kept.
            Return False

        End Try


    End Function

End Class
