' Reads and writes a few values kept outside the class, in two XML files under the user's local
' application data folder and in two MySQL tables. The version value and the stored identity pair
' use XmlDocument to rewrite a file and XmlTextReader to scan it, and the identity pair is
' encrypted on write and decrypted on read through CryptoTools. Every database method runs the
' same retry loop around the shared fields conn, cmd, dr and m_nbTentativeConnection. It resets
' that counter in Finally and closes conn, so each call starts with a fresh count. The licence
' query takes its WHERE text from GetSqlConditionsUserLicence and turns the reader rows into
' objects with CreateListObjUserLicence.
Imports System.IO
Imports System.Xml
Imports galrarix.soltetia.CoreStd
Imports MySql.Data.MySqlClient
Imports System.Text

Partial Public Class InstallerData

#Region "variables"

#End Region

#Region "xml version db readonly"

    ''' <summary>
    ''' Sets every VersionXmlFile element found exactly two levels below the root to _Version and
    ''' saves the file. Returns True on success. If the file is missing or malformed, Load throws
    ''' and the method returns False without creating anything.
    ''' </summary>
    Public Shared Function UpdateVersionXmlFile(ByVal _Version As String) As Boolean
        Try
            ' This path must stay identical to the one in GetVersionXmlFile, or the two methods
            ' will work on different files.
            Dim xmlUserFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")

            Dim ltempAppSettingDb As New XmlDocument()
            ltempAppSettingDb.Load(xmlUserFile)

            Dim root As XmlNode = ltempAppSettingDb.DocumentElement

            ' Only grandchildren of the root are checked. A VersionXmlFile placed directly under
            ' the root, or three levels deep, is left unchanged, although GetVersionXmlFile would
            ' still find and read it.
            For Each nodeUser As XmlNode In root.ChildNodes
                If nodeUser.HasChildNodes = True Then
                    For Each xmlChildProp As XmlNode In nodeUser.ChildNodes
                        If xmlChildProp.Name = "VersionXmlFile" Then
                            xmlChildProp.InnerText = _Version
                        End If
                    Next
                End If
            Next

            ' The save rewrites the whole document. A write failure, such as a locked file, is
            ' caught below and reported as False.
            ltempAppSettingDb.Save(xmlUserFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of a VersionXmlFile element at any depth in the user config file. A missing
    ''' file, no matching element, or any read error all give String.Empty, so callers cannot tell
    ''' these cases apart.
    ''' </summary>
    Public Shared Function GetVersionXmlFile() As String
        Try
            Dim xmlUserFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\LocaPlanning.User.Config.xml")
            Dim xmlTextReader As XmlTextReader
            Dim Version As String = String.Empty

            ' The existence check returns early, so the reader is never built on a missing path.
            If System.IO.File.Exists(xmlUserFile) = False Then
                Return String.Empty
            End If

            xmlTextReader = New XmlTextReader(xmlUserFile)
            Try

            ' The scan goes to the end of the document without stopping, so if several
            ' VersionXmlFile elements exist, the value of the last one read is returned.
            While xmlTextReader.Read()

                If xmlTextReader.NodeType = XmlNodeType.Element AndAlso xmlTextReader.Name = "VersionXmlFile" Then
                    Version = xmlTextReader.ReadElementString()
                End If

            End While

            Finally
                ' Closing in Finally releases the file handle even when ReadElementString throws,
                ' for example on an element that holds child elements.
                xmlTextReader.Close()
            End Try
            Return Version
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

#End Region

#Region "serveur"

    ''' <summary>
    ''' Loads the www_tools_cloud row whose id is _idLigneConfig, using the retry loop described
    ''' below. It returns the mapped object, or Nothing when the user declines another round of
    ''' attempts. Database errors reach the caller as a plain Exception that carries only the
    ''' original message.
    ''' </summary>
    Public Shared Function GetToolsCloudByIdLigneConfig(ByVal _idLigneConfig As Integer) As ToolsCloud

        Try

            Dim loopTestConnexion As Boolean = True
            Dim lstConnexionString As New List(Of String)
            ' The connection list holds only the principal connection string, so
            ' InitialiseConnection has no other server to fall back on.
            lstConnexionString.Add(m_ConnectionStringWWW_Principal)

            ' Retry loop. Each failed open or failed check adds 1 to the shared counter. Once the counter reaches
            ' m_nbTentativeConnectionMax, DemandeRetryTestConnexionBdd decides between two
            ' outcomes: reset the counter to 0 and start again, or leave the loop and return
            ' Nothing. With a maximum of 3, three failed attempts lead to that question on the fourth
            ' pass.
            While (loopTestConnexion = True)

                ' The flag is cleared at the start of each pass, and each branch below decides
                ' whether another pass is needed. Success leaves through Return, and a declined
                ' retry leaves the flag False.
                loopTestConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = ModuleConnectManager.InitialiseConnection(lstConnexionString, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The id is bound as a parameter and not joined into the text, so the
                        ' statement stays fixed whatever integer is passed in.
                        Dim requete As String = "SELECT * FROM `www_tools_cloud`WHERE `id` = @id ;"

                        Dim objFinded As New ToolsCloud

                        cmd = ModuleConnectManager.CreateCommande(conn, requete)
                        'attribution des paramétres
                        cmd.Parameters.AddWithValue("@id", _idLigneConfig)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            ' The counter is reset as soon as the connection check passes, before
                            ' the query runs, so a later exception does not count as a connection
                            ' attempt.
                            m_nbTentativeConnection = 0

                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            Dim objFound As ToolsCloud = Nothing
                            ' CreateSingleObjToolsCloud never returns Nothing for an empty result.
                            ' When no row matches, the caller gets a ToolsCloud with default field
                            ' values, and Nothing only when mapping throws.
                            objFound = CreateSingleObjToolsCloud(dr)
                            loopTestConnexion = False
                            ModuleConnectManager.CloseDataReader(dr)

                            Return objFound
                        Else
                            m_nbTentativeConnection += 1
                            loopTestConnexion = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        loopTestConnexion = True
                    End If
                ElseIf ModuleConnectManager.DemandeRetryTestConnexionBdd() = True Then
                    loopTestConnexion = True
                    m_nbTentativeConnection = 0
                Else
                    loopTestConnexion = False
                End If
            End While

            ' Reached only after DemandeRetryTestConnexionBdd returns False. At that point no
            ' query has been run.
            Return Nothing
        Catch ex As Exception
            ' Rethrowing as a new Exception keeps the message but drops the original type and
            ' stack trace.
            Throw New Exception(ex.Message.ToString)
        Finally
            ' Finally runs after both Return paths and after the rethrow. The shared counter
            ' therefore always goes back to 0, and conn is passed to FermeConnection even when it
            ' never opened.
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Copies the four integer columns into a new ToolsCloud. Each row read overwrites the previous
    ''' one, so with two matching rows the second one wins, and with zero rows the object keeps its
    ''' defaults. Any exception while reading, such as a missing column or a value GetInt32 cannot
    ''' convert, makes it return Nothing instead.
    ''' </summary>
    Private Shared Function CreateSingleObjToolsCloud(ByVal _dr As MySqlDataReader) As ToolsCloud
        Try
            Dim objFound As New ToolsCloud
            If Not _dr Is Nothing Then
                While _dr.Read()
                    objFound.Id = _dr.GetInt32("id")
                    objFound.CompteurBdd = _dr.GetInt32("compteur_bdd")
                    objFound.CompteurImageStored = _dr.GetInt32("compteur_imgstored")
                    objFound.CompteurPetiteAnnonce = _dr.GetInt32("compteur_annonce")
                End While
            End If
            Return objFound
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the three counters of _value to the row whose id is _value.Id. It returns the count
    ''' that ExecuteNonQuery reports, or -1 when the retry loop ends without running the statement.
    ''' The retry and cleanup work the same way as in GetToolsCloudByIdLigneConfig.
    ''' </summary>
    Public Shared Function UpdateToolsCloud(ByVal _value As ToolsCloud) As Integer
        Dim retour As Integer = -1

        Try


            Dim loopTestConnexion As Boolean = True
            Dim lstConnexionString As New List(Of String)
            lstConnexionString.Add(m_ConnectionStringWWW_Principal)

            While (loopTestConnexion = True)

                loopTestConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = ModuleConnectManager.InitialiseConnection(lstConnexionString, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The id appears only in the WHERE clause, so this statement can change
                        ' the counters of an existing row but never its id or the number of rows.
                        Dim requete As String = "update  `www_tools_cloud` set `compteur_bdd` = @compteur_bdd,`compteur_imgstored` = @compteur_imgstored,`compteur_annonce` = @compteur_annonce where `id` = @id"

                        cmd = ModuleConnectManager.CreateCommande(conn, requete)
                        'attribution des paramétres
                        cmd.Parameters.AddWithValue("@id", _value.Id)
                        cmd.Parameters("@id").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compteur_bdd", _value.CompteurBdd)
                        cmd.Parameters("@compteur_bdd").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compteur_imgstored", _value.CompteurImageStored)
                        cmd.Parameters("@compteur_imgstored").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@compteur_annonce", _value.CompteurPetiteAnnonce)
                        cmd.Parameters("@compteur_annonce").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0

                            ' If no row has that id, the statement runs without error and
                            ' ExecuteNonQuery returns 0. Callers must check for 0 to notice a
                            ' missing row.
                            retour = cmd.ExecuteNonQuery()
                            loopTestConnexion = False
                            Return retour
                        Else
                            m_nbTentativeConnection += 1
                            loopTestConnexion = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        loopTestConnexion = True
                    End If
                ElseIf ModuleConnectManager.DemandeRetryTestConnexionBdd() = True Then
                    loopTestConnexion = True
                    m_nbTentativeConnection = 0
                Else
                    loopTestConnexion = False
                End If
            End While

            ' -1 here means the user declined a retry, which sets it apart from 0, meaning no row
            ' matched.
            Return retour
        Catch ex As Exception
            ' The added prefix marks the failure as coming from this update, and only the original
            ' message is kept.
            Throw New Exception("Error update ToolsCloud to Database: " & ex.Message)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

#End Region

#Region "GuidInfoXml - EasyGuid "

    ''' <summary>
    ''' Builds a GuidInfoXml from the encrypted Guid and Uname elements of the identity file,
    ''' decrypting each value with CryptoTools. It returns Nothing when the file is missing or
    ''' anything fails, including decryption. An element that is absent leaves its property at the
    ''' default of a new GuidInfoXml.
    ''' </summary>
    Public Shared Function GetXMLInfosGuid() As GuidInfoXml
        Try
            Dim objCrypto As New CryptoTools
            Dim easyGuidLocaFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "WinGuidLoca\GuidLoca.xml")


            Dim resp As New GuidInfoXml()
            Dim Version As String = String.Empty


            ' A missing file gives Nothing, where GetVersionXmlFile gives an empty string, so
            ' callers of this method must test for Nothing.
            If System.IO.File.Exists(easyGuidLocaFile) = False Then
                Return Nothing
            End If

            Dim xmlTextReader As New XmlTextReader(easyGuidLocaFile)
            Try

            While xmlTextReader.Read()

                If xmlTextReader.NodeType = XmlNodeType.Element Then
                    If xmlTextReader.Name = "Guid" Then
                        resp.GuidUserToken = objCrypto.decryptString(xmlTextReader.ReadElementString())
                    End If
                    ' ReadElementString moves the reader past the Guid end tag, so this second
                    ' check looks at the node that follows it. A Uname element that comes right
                    ' after Guid is therefore read in the same pass.
                    If xmlTextReader.Name = "Uname" Then
                        resp.UserSessionName = objCrypto.decryptString(xmlTextReader.ReadElementString())
                    End If
                End If

            End While

            Finally
                If Not xmlTextReader Is Nothing Then
                    xmlTextReader.Close()
                End If
            End Try

            ' The values come back decrypted. UpdateXmlGuidInfo encrypts them again before they
            ' are stored.
            Return resp

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Encrypts the token and session name of _guidInfo and writes them into the existing Guid and
    ''' Uname elements, then saves. It never creates missing elements, so a file without them is
    ''' saved unchanged and the method still returns True.
    ''' </summary>
    Public Shared Function UpdateXmlGuidInfo(ByVal _guidInfo As GuidInfoXml) As Boolean

        Try
            Dim objCrypto As New CryptoTools
            Dim easyGuidLocaFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "WinGuidLoca\GuidLoca.xml")
            Dim ltempAppSettingDb As New XmlDocument()
            ltempAppSettingDb.Load(easyGuidLocaFile)
            Dim root As XmlNode = ltempAppSettingDb.DocumentElement

            ' Only direct children of the root are matched, while GetXMLInfosGuid reads these
            ' names at any depth. A nested Guid element would therefore be read but never updated.
            For Each confProperty As XmlNode In root.ChildNodes

                If confProperty.Name = "Guid" Then
                    confProperty.InnerText = objCrypto.EncryptString(_guidInfo.GuidUserToken)
                End If

                If confProperty.Name = "Uname" Then
                    confProperty.InnerText = objCrypto.EncryptString(_guidInfo.UserSessionName)
                End If


            Next


            ' If the file is missing, Load throws before this line is reached and the method
            ' returns False. No file is created.
            ltempAppSettingDb.Save(easyGuidLocaFile)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Overwrites both identity values in the file with the same encrypted placeholder text,
    ''' keeping the elements and the file in place. It returns False when the file cannot be loaded
    ''' or saved.
    ''' </summary>
    Public Shared Function ResetXmlGuidInfo() As Boolean

        Try
            Dim objCrypto As New CryptoTools
            Dim easyGuidLocaFile As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "WinGuidLoca\GuidLoca.xml")
            Dim ltempAppSettingDb As New XmlDocument()
            ltempAppSettingDb.Load(easyGuidLocaFile)
            Dim root As XmlNode = ltempAppSettingDb.DocumentElement

            For Each confProperty As XmlNode In root.ChildNodes


                If confProperty.Name = "Guid" Then
                    ' The placeholder is encrypted like any other value, so readers go through the
                    ' same decryption path as for real data.
                    confProperty.InnerText = objCrypto.EncryptString("XXX")
                End If

                If confProperty.Name = "Uname" Then
                    confProperty.InnerText = objCrypto.EncryptString("XXX")
                End If
            Next
            ltempAppSettingDb.Save(easyGuidLocaFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "UserLicence"
    ''' <summary>
    ''' Returns all user_licence rows that match the restrictions set in _filtre, using the writable
    ''' master connection list and the shared retry loop. It returns Nothing when the user declines
    ''' a retry, and a plain Exception with a prefixed message on database errors.
    ''' </summary>
    Public Shared Function GetUserLicenceList(ByVal _filtre As UserLicenceFiltre) As UserLicenceList
        Try


            Dim loopTestConnexion As Boolean = True

            While (loopTestConnexion = True)

                loopTestConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    ' This method reads through m_lstConnectionStringMasterWritable, unlike the
                    ' ToolsCloud methods, which use only the principal connection string.
                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        Sql = "SELECT * " & _
                              "FROM `user_licence`"

                        ' The text from GetSqlConditionsUserLicence is appended straight after the
                        ' FROM clause, so it must begin with its own separating keyword. When the
                        ' filter has no restriction, the empty string makes the query return every
                        ' row.
                        Sql = Sql & GetSqlConditionsUserLicence(_filtre)

                        ' Seven parameters are bound from the filter below whether or not their
                        ' clause was added to the statement.
                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        'attribution des paramétres
                        cmd.Parameters.AddWithValue("@ID_LICENCE", _filtre.Id)
                        cmd.Parameters("@ID_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", _filtre.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@NB_USER_MAX", _filtre.NbUserMax)
                        cmd.Parameters("@NB_USER_MAX").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@TYPE_LICENCE", _filtre.TypeLicence)
                        cmd.Parameters("@TYPE_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_SOUSCRIPTION", _filtre.DateSouscription)
                        cmd.Parameters("@DATE_SOUSCRIPTION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION", _filtre.DateExpiration)
                        cmd.Parameters("@DATE_EXPIRATION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_RENOUVELLEMENT", _filtre.DateRenouvellement)
                        cmd.Parameters("@DATE_RENOUVELLEMENT").Direction = ParameterDirection.Input


                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            Dim objFound As UserLicenceList = New UserLicenceList()
                            dr = ModuleConnectManager.ExecuteSelectRequete(cmd)
                            ' The new UserLicenceList created just above is replaced by the
                            ' mapper's result. That result is an empty list when no row matches,
                            ' and Nothing if mapping throws.
                            objFound = CreateListObjUserLicence(dr)
                            loopTestConnexion = False
                            ModuleConnectManager.CloseDataReader(dr)
                            ' The connection is closed here, and Finally passes it to
                            ' FermeConnection once more on the way out.
                            ModuleConnectManager.FermeConnection(conn)
                            Return objFound
                        Else
                            m_nbTentativeConnection += 1
                            loopTestConnexion = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        loopTestConnexion = True
                    End If
                ElseIf ModuleConnectManager.DemandeRetryTestConnexionBdd() = True Then
                    loopTestConnexion = True
                    m_nbTentativeConnection = 0
                Else
                    loopTestConnexion = False
                End If
            End While

            ' Reached only when the user declines a retry, so Nothing here means no query was run,
            ' not that nothing matched.
            Return Nothing
        Catch ex As Exception
            Throw New Exception("Error getServeurList to Database: " & ex.Message)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try

    End Function

    ''' <summary>
    ''' Builds the filter part of the licence query from _filtre. Each restriction the filter
    ''' reports passes its clause to AddCondition in a fixed order. For example, with only the id
    ''' and type restrictions set, the ID_LICENCE clause is added first and the TYPE_LICENCE clause
    ''' second. The result uses the same @ parameter names that the caller binds.
    ''' </summary>
    Public Shared Function GetSqlConditionsUserLicence(ByVal _filtre As UserLicenceFiltre) As String
        If _filtre.HasRestriction() = True Then
            Dim Sql As StringBuilder = New StringBuilder()

            If _filtre.HasRestrictionById() = True Then
                AddCondition(Sql, " `ID_LICENCE` = @ID_LICENCE ")
            End If

            If _filtre.HasRestrictionByIdUserRegister() = True Then
                AddCondition(Sql, " `ID_USER_REGISTER` = @ID_USER_REGISTER ")
            End If

            If _filtre.HasRestrictionByNbUserMax() = True Then
                ' This is the only range test, and the others are equality tests. A filter value
                ' of 5 keeps licences whose NB_USER_MAX is 3 or 5 but drops one whose value is 6.
                AddCondition(Sql, " `NB_USER_MAX` <= @NB_USER_MAX ")
            End If

            If _filtre.HasRestrictionByTypeLicence() = True Then
                AddCondition(Sql, " `TYPE_LICENCE` = @TYPE_LICENCE ")
            End If

            If _filtre.HasRestrictionByNumLicence() = True Then
                AddCondition(Sql, " `NUM_LICENCE` = @NUM_LICENCE ")
            End If

            If _filtre.HasRestrictionByDateSouscription() = True Then
                AddCondition(Sql, " `DATE_SOUSCRIPTION` = @DATE_SOUSCRIPTION ")
            End If

            If _filtre.HasRestrictionByDateExpiration() = True Then
                AddCondition(Sql, " `DATE_EXPIRATION` = @DATE_EXPIRATION ")
            End If

            If _filtre.HasRestrictionByDateRenouvellement() = True Then
                AddCondition(Sql, " `DATE_RENOUVELLEMENT` = @DATE_RENOUVELLEMENT ")
            End If

            ' Returns the accumulated conditions, which are empty only if HasRestriction is True
            ' while every individual test below it is False.
            Return Sql.ToString()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Turns each reader row into a UserLicence and adds it to a new list, so zero rows give an
    ''' empty list. If any row fails to convert, the whole list is discarded and Nothing is
    ''' returned.
    ''' </summary>
    Private Shared Function CreateListObjUserLicence(ByVal _dr As MySqlDataReader) As UserLicenceList
        Try
            Dim objList As UserLicenceList = New UserLicenceList()
            If Not _dr Is Nothing Then
                While _dr.Read()
                    Dim objFound As New UserLicence
                    objFound.Id = _dr.GetInt32("ID_LICENCE")
                    objFound.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    ' NB_USER_MAX and TYPE_LICENCE are read as 16-bit values. Their columns must
                    ' hold numbers within that range, or the read throws and the method returns
                    ' Nothing.
                    objFound.NbUserMax = _dr.GetInt16("NB_USER_MAX")
                    ' The four nullable text and date columns are checked against DBNull before
                    ' reading, because the typed getters cannot return a database null. The
                    ' integer columns get no such check, so a null in one of them makes the method
                    ' return Nothing.
                    If Not _dr("NUM_LICENCE") Is DBNull.Value Then
                        objFound.NumLicence = _dr.GetString("NUM_LICENCE")
                    Else
                        objFound.NumLicence = Nothing
                    End If
                    objFound.TypeLicence = _dr.GetInt16("TYPE_LICENCE")
                    If Not _dr("DATE_SOUSCRIPTION") Is DBNull.Value Then
                        objFound.DateSouscription = New Nullable(Of Date)(_dr.GetDateTime("DATE_SOUSCRIPTION"))
                    Else
                        objFound.DateSouscription = Nothing
                    End If
                    If Not _dr("DATE_EXPIRATION") Is DBNull.Value Then
                        objFound.DateExpiration = New Nullable(Of Date)(_dr.GetDateTime("DATE_EXPIRATION"))
                    Else
                        objFound.DateExpiration = Nothing
                    End If
                    If Not _dr("DATE_RENOUVELLEMENT") Is DBNull.Value Then
                        objFound.DateRenouvellement = New Nullable(Of Date)(_dr.GetDateTime("DATE_RENOUVELLEMENT"))
                    Else
                        objFound.DateRenouvellement = Nothing
                    End If
                    If Not _dr("REMARQUE_LICENCE") Is DBNull.Value Then
                        objFound.Remarque = _dr.GetString("REMARQUE_LICENCE")
                    Else
                        objFound.Remarque = Nothing
                    End If

                    objList.Add(objFound)
                End While
            End If
            Return objList
        Catch ex As Exception
            ' The partly built list is lost here, and the caller receives Nothing instead of the
            ' rows read so far.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same column mapping as CreateListObjUserLicence but fills one object. Each row read
    ''' overwrites the previous one, so the last row wins, and zero rows leave a UserLicence with
    ''' default values.
    ''' </summary>
    Private Shared Function CreateSingleObjUserLicence(ByVal _dr As MySqlDataReader) As UserLicence
        Try
            Dim objFound As New UserLicence
            If Not _dr Is Nothing Then
                While _dr.Read()
                    objFound.Id = _dr.GetInt32("ID_LICENCE")
                    objFound.IdUserRegister = _dr.GetInt32("ID_USER_REGISTER")
                    objFound.NbUserMax = _dr.GetInt16("NB_USER_MAX")
                    If Not _dr("NUM_LICENCE") Is DBNull.Value Then
                        objFound.NumLicence = _dr.GetString("NUM_LICENCE")
                    Else
                        objFound.NumLicence = Nothing
                    End If
                    objFound.TypeLicence = _dr.GetInt16("TYPE_LICENCE")
                    If Not _dr("DATE_SOUSCRIPTION") Is DBNull.Value Then
                        objFound.DateSouscription = New Nullable(Of Date)(_dr.GetDateTime("DATE_SOUSCRIPTION"))
                    Else
                        objFound.DateSouscription = Nothing
                    End If
                    If Not _dr("DATE_EXPIRATION") Is DBNull.Value Then
                        objFound.DateExpiration = New Nullable(Of Date)(_dr.GetDateTime("DATE_EXPIRATION"))
                    Else
                        objFound.DateExpiration = Nothing
                    End If
                    If Not _dr("DATE_RENOUVELLEMENT") Is DBNull.Value Then
                        objFound.DateRenouvellement = New Nullable(Of Date)(_dr.GetDateTime("DATE_RENOUVELLEMENT"))
                    Else
                        objFound.DateRenouvellement = Nothing
                    End If
                    If Not _dr("REMARQUE_LICENCE") Is DBNull.Value Then
                        objFound.Remarque = _dr.GetString("REMARQUE_LICENCE")
                    Else
                        objFound.Remarque = Nothing
                    End If
                End While
            End If
            Return objFound
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts value as a new user_licence row on the writable master connection list. It then
    ''' writes the generated id back into value.Id and returns it. It returns -1 when the user
    ''' declines a retry, and a plain Exception with a prefixed message on database errors.
    ''' </summary>
    Public Shared Function InsertUserLicence(ByVal value As UserLicence) As Integer
        Dim retour As Integer = -1
        Try
            Dim loopTestConnexion As Boolean = True

            While (loopTestConnexion = True)

                loopTestConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' The VALUES list gives no column names, so the nine parameters must
                        ' follow the table's column order: id, registering user, max users, type,
                        ' number, the three dates, then the remark.
                        Sql = "INSERT INTO `user_licence` VALUES (@ID_LICENCE,@ID_USER_REGISTER,@NB_USER_MAX,@TYPE_LICENCE,@NUM_LICENCE,@DATE_SOUSCRIPTION, @DATE_EXPIRATION, @DATE_RENOUVELLEMENT,@REMARQUE_LICENCE)"
                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        'attribution des paramétres

                        cmd.Parameters.AddWithValue("@ID_LICENCE", Nothing)
                        cmd.Parameters("@ID_LICENCE").Direction = ParameterDirection.Input

                        ' The parameters are matched by name, not position, so the order of the
                        ' Add calls does not have to match the VALUES list. Here NUM_LICENCE is
                        ' added before TYPE_LICENCE even though it comes after it in the
                        ' statement.
                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@NB_USER_MAX", value.NbUserMax)
                        cmd.Parameters("@NB_USER_MAX").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@NUM_LICENCE", value.NumLicence)
                        cmd.Parameters("@NUM_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@TYPE_LICENCE", value.TypeLicence)
                        cmd.Parameters("@TYPE_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_SOUSCRIPTION", value.DateSouscription)
                        cmd.Parameters("@DATE_SOUSCRIPTION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION", value.DateExpiration)
                        cmd.Parameters("@DATE_EXPIRATION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_RENOUVELLEMENT", value.DateRenouvellement)
                        cmd.Parameters("@DATE_RENOUVELLEMENT").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@REMARQUE_LICENCE", value.Remarque)
                        cmd.Parameters("@REMARQUE_LICENCE").Direction = ParameterDirection.Input

                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            ' The number of affected rows is ignored. The only result used is the
                            ' id read back just below.
                            cmd.ExecuteNonQuery()
                            ' The caller's object is changed in place: its Id is overwritten with
                            ' the id the database assigned to this command's insert, and that same
                            ' value is returned.
                            value.Id = CInt(cmd.LastInsertedId)
                            loopTestConnexion = False
                            Return value.Id
                        Else
                            m_nbTentativeConnection += 1
                            loopTestConnexion = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        loopTestConnexion = True
                    End If
                ElseIf ModuleConnectManager.DemandeRetryTestConnexionBdd() = True Then
                    loopTestConnexion = True
                    m_nbTentativeConnection = 0
                Else
                    loopTestConnexion = False
                End If
            End While

            ' -1 cannot be a generated id, so it signals that no insert was attempted.
            Return retour
        Catch ex As Exception
            Throw New Exception("Error request inserting serveur to Database: " & ex.Message)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every column of the user_licence row whose id is value.Id with the values in
    ''' value, including clearing columns whose property is Nothing. It returns the count reported
    ''' by ExecuteNonQuery, or -1 when the user declines a retry.
    ''' </summary>
    Public Shared Function UpdateUserLicence(ByVal value As UserLicence) As Integer
        Dim retour As Integer = -1
        Try
            Dim loopTestConnexion As Boolean = True

            While (loopTestConnexion = True)

                loopTestConnexion = False

                If m_nbTentativeConnection < m_nbTentativeConnectionMax Then

                    conn = ModuleConnectManager.InitialiseConnection(m_lstConnectionStringMasterWritable, False)
                    If Not conn Is Nothing AndAlso conn.State = ConnectionState.Open Then

                        ' Every column is set, so the caller must send a fully loaded object. A
                        ' property left at its default replaces the stored value.
                        Sql = "UPDATE `user_licence` SET `ID_USER_REGISTER` = @ID_USER_REGISTER,`NB_USER_MAX` = @NB_USER_MAX, `NUM_LICENCE` = @NUM_LICENCE,`TYPE_LICENCE` = @TYPE_LICENCE, `DATE_SOUSCRIPTION` = @DATE_SOUSCRIPTION,`DATE_EXPIRATION` = @DATE_EXPIRATION,`DATE_RENOUVELLEMENT` = @DATE_RENOUVELLEMENT,`REMARQUE_LICENCE` = @REMARQUE_LICENCE  WHERE `ID_LICENCE` = @ID_LICENCE"
                        cmd = ModuleConnectManager.CreateCommande(conn, Sql)

                        'attribution des paramétres

                        cmd.Parameters.AddWithValue("@ID_LICENCE", value.Id)
                        cmd.Parameters("@ID_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@ID_USER_REGISTER", value.IdUserRegister)
                        cmd.Parameters("@ID_USER_REGISTER").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@NB_USER_MAX", value.NbUserMax)
                        cmd.Parameters("@NB_USER_MAX").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@NUM_LICENCE", value.NumLicence)
                        cmd.Parameters("@NUM_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@TYPE_LICENCE", value.TypeLicence)
                        cmd.Parameters("@TYPE_LICENCE").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_SOUSCRIPTION", value.DateSouscription)
                        cmd.Parameters("@DATE_SOUSCRIPTION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_EXPIRATION", value.DateExpiration)
                        cmd.Parameters("@DATE_EXPIRATION").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@DATE_RENOUVELLEMENT", value.DateRenouvellement)
                        cmd.Parameters("@DATE_RENOUVELLEMENT").Direction = ParameterDirection.Input

                        cmd.Parameters.AddWithValue("@REMARQUE_LICENCE", value.Remarque)
                        cmd.Parameters("@REMARQUE_LICENCE").Direction = ParameterDirection.Input
                        If ModuleConnectManager.VerifyEtatConnexion(conn) = True Then
                            m_nbTentativeConnection = 0
                            ' The count is 0 when no row has that id, and the update raises no
                            ' error in that case.
                            retour = cmd.ExecuteNonQuery()
                            loopTestConnexion = False
                            Return retour
                        Else
                            m_nbTentativeConnection += 1
                            loopTestConnexion = True
                        End If
                    Else
                        m_nbTentativeConnection += 1
                        loopTestConnexion = True
                    End If
                ElseIf ModuleConnectManager.DemandeRetryTestConnexionBdd() = True Then
                    loopTestConnexion = True
                    m_nbTentativeConnection = 0
                Else
                    loopTestConnexion = False
                End If
            End While

            ' -1 here is returned only when the retry loop ended without running the statement.
            Return retour
        Catch ex As Exception
            ' The exception is rethrown with only its message, without the prefix the insert
            ' method adds, so callers cannot tell from the text which operation failed.
            Throw New Exception(ex.Message.ToString)
        Finally
            m_nbTentativeConnection = 0
            ModuleConnectManager.FermeConnection(conn)
        End Try
    End Function
#End Region

End Class
