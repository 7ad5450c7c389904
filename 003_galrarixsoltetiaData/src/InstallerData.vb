' Reads and writes settings in a per-user XML config file under the local application data folder,
' falling back to a copy shipped in the application's Installer subfolder. The readers stream a
' file with XmlTextReader and keep the text of the last matching element. When the user file
' exists but gives nothing, they scan the shipped copy a second time. Connection-string values go
' through CryptoTools decryption on read and encryption on write. The writers load the user file
' into an XmlDocument, replace matching second-level elements and save it back.
' GetConnectionStringComplete picks the element to read by first calling GetFonctionnementNetwork.
Imports System.Xml
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports MySql
Imports System.IO
Imports System.Data.SqlClient
Imports galrarix.soltetia.CoreStd
Imports System.Net.Mail
Imports galrarix.soltetia.CoreStd.MailTools
Imports System.IO.File

Partial Public Class InstallerData

#Region "    VARIABLES GLOBALES"
    ''' <summary>
    ''' Folder name under LocalApplicationData that holds the user config file; every path built in
    ''' these methods starts from it.
    ''' </summary>
    Private Const m_NomDossierRacine As String = "LocaPlanning_v5"
    Private Const m_NomBddLocalParDefaut As String = "md_locaplan5"

    ''' <summary>
    ''' Table names are kept wrapped in backticks, so they can be spliced straight into MySQL
    ''' statements as quoted identifiers.
    ''' </summary>
    Private Const m_NomTableInstallerParam As String = "`parametrage_installer`"
    Private Const m_NomTableUserConfigVPS As String = "`user_vps`"
    Private Const m_NomTableUserRegister As String = "`user_register`"
    Private Const m_NomTableServeurVPS As String = "`serveur_vps`"
    Private Const m_NomTableWwwToolsCloud As String = "`www_tools_cloud`"
    Private Const m_NomTableUserLicence As String = "`user_licence`"
    Private Const m_NomTableUserLicenceToken As String = "`user_licence_token`"

    'Chaine de connexion par defaut de la base de données PRODUCTION VPS-WWW
    Private Shared m_ConnectionStringWWW_Principal As String
    Private Shared m_ConnectionStringWWW_Secondaire As String
    Private Shared m_HostBddWWW_Principal As String
    Private Shared m_HostBddWWW_Secondaire As String
    'Chaine de connexion par defaut des VPS MASTER SERVEUR de la BDD planning
    Private Shared m_MasterConnectionStringPrincipalVPS As String
    Private Shared m_MasterConnectionStringSecondaireVPS As String
    Private Shared m_MasterConnectionStringTertiaireVPS As String
    Private Shared m_MasterConnectionStringSecoursVPS As String
    Private Shared m_MasterHostPrincipalVPS As String
    Private Shared m_MasterHostSecondaireVPS As String
    Private Shared m_MasterHostTertiaireVPS As String
    Private Shared m_MasterHostSecoursVPS As String
    Private Shared m_MasterConnectionStringNetworkClassic As String
    Private Shared m_MasterHostVPSConnectionStringForCreateBdd As String
    'Liste des chaines de connexion pour l'ensemble des VPS WWW
    Private Shared m_lstConnectionStringWWW_Writable As New List(Of String)
    Private Shared m_lstConnectionStringWWW_ReadOnly As New List(Of String)
    'Liste des chaines de connexion pour l'ensemble des VPS MASTER écriture
    Private Shared m_lstConnectionStringMasterWritable As New List(Of String)
    Private Shared m_lstConnectionStringMasterReadOnly As New List(Of String)


    'Variables globales utiles pour la connexion à la Bdd
    Private Shared Sql As String
    Private Shared conn As MySqlConnection
    Private Shared cmd As MySqlCommand
    Private Shared sql2 As String
    Private Shared conn2 As MySqlConnection
    Private Shared cmd2 As MySqlCommand
    Private Shared ad As MySqlDataAdapter
    Private Shared ds As DataSet
    Private Shared dr, dr2 As MySqlDataReader
    ''' <summary>
    ''' The attempt counter starts at 0 and has a ceiling of 10.
    ''' </summary>
    Private Shared m_nbTentativeConnection As Integer = 0
    Private Shared m_nbTentativeConnectionMax As Integer = 10

    Private Shared InfoConn As InfoConnection = New InfoConnection
#End Region

#Region "UserPrincipal.Config Xml file Network or not"
    ''' <summary>
    ''' Returns True only when the stored mode value equals InstallerNetworkEnum.bdd_local. A
    ''' missing element, non-numeric text or an unreadable file all end in the catch and give False.
    ''' </summary>
    Public Shared Function IsFonctionnementNetwork() As Boolean
        Dim r As XmlTextReader = Nothing
        Try
            ' Path.Combine builds the folder, and the file name is then joined with a literal
            ' backslash, so the result is a Windows-style path.
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty

            ' Without a user file, the shipped template in the Installer subfolder of the
            ' application directory is read instead.
            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            ' The loop does not stop at a match, so if the element appears more than once the last
            ' occurrence wins. ReadElementString also moves the reader past the element.
            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "IsFonctionnementNetwork" Then
                        fileContent = r.ReadElementString()
                    End If
                End If
            Loop

            ' The second pass runs only when the user file exists but gave no value. If the user
            ' file was missing, the template has already been read and is not scanned again.
            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    ' The first reader is closed before reassignment so its file handle is
                    ' released before the template is opened.
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "IsFonctionnementNetwork" Then
                                fileContent = r.ReadElementString()
                            End If
                        End If
                    Loop
                End If
            End If

            r.Close()


            ' CShort converts the element text. Text such as "abc" throws, and control falls to
            ' the catch, which returns False.
            If CShort(fileContent) = InstallerNetworkEnum.bdd_local Then
                Return True
            End If


            Return False

        Catch ex As Exception
            ' r stays Nothing if the failure happened before a reader was created, hence the check
            ' before Close.
            If Not r Is Nothing Then
                r.Close()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same read-and-fallback sequence as IsFonctionnementNetwork, but the parsed value is compared
    ''' with InstallerNetworkEnum.networkVPS.
    ''' </summary>
    Public Shared Function IsFonctionnementNetworkVPS() As Boolean
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "IsFonctionnementNetwork" Then
                        fileContent = r.ReadElementString()
                    End If
                End If
            Loop

            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "IsFonctionnementNetwork" Then
                                fileContent = r.ReadElementString()
                            End If
                        End If
                    Loop
                End If
            End If
            r.Close()

            ' A value that parses but matches another enum member gives False, the same result as
            ' a parse failure.
            If CShort(fileContent) = InstallerNetworkEnum.networkVPS Then
                Return True
            End If

            Return False

        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw mode number from the config, or the fixed value 2 on any failure, so callers
    ''' always receive a Short and never an exception.
    ''' </summary>
    Public Shared Function GetFonctionnementNetwork() As Short
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "IsFonctionnementNetwork" Then
                        fileContent = r.ReadElementString()
                    End If
                End If
            Loop
            ' The user file is checked again here because the reader may have been opened on the
            ' template, in which case no second pass is needed.
            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "IsFonctionnementNetwork" Then
                                fileContent = r.ReadElementString()
                            End If
                        End If
                    Loop
                End If
            End If

            r.Close()

            ' Text "3" becomes 3. Text outside the Short range, for example "40000", overflows in
            ' CShort and the catch returns 2.
            Return CShort(fileContent)
        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return 2
        End Try
    End Function
    ''' <summary>
    ''' Writes only when the user file already exists and never creates it. It returns True whenever
    ''' no exception escapes, without looking at the Boolean returned by
    ''' UpdateFonctionnementNetworkUserfile.
    ''' </summary>
    Public Shared Function UpdateFonctionnementNetwork(ByVal _value As Short) As Boolean
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            If System.IO.File.Exists(filePath) Then
                UpdateFonctionnementNetworkUserfile(_value)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Searches only the children of the root's children. An IsFonctionnementNetwork element
    ''' sitting directly under the root or nested deeper is not found, and every match at that level
    ''' is overwritten.
    ''' </summary>
    Public Shared Function UpdateFonctionnementNetworkUserfile(ByVal _value As Short) As Boolean
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim doc As XmlDocument = New XmlDocument()
            ' Load throws if the file is missing or is not well-formed XML, and the catch then
            ' returns False without saving anything.
            doc.Load(filePath)


            Dim oRoot As XmlElement = doc.DocumentElement
            For Each xmlChild As XmlNode In oRoot.ChildNodes
                If xmlChild.HasChildNodes Then
                    For Each xmlSubChild As XmlNode In xmlChild.ChildNodes
                        If xmlSubChild.Name = "IsFonctionnementNetwork" Then
                            ' The mode is stored as plain text from Short.ToString, unlike the
                            ' connection strings, which are encrypted.
                            xmlSubChild.InnerText = _value.ToString()
                        End If
                    Next
                End If
            Next

            ' Save rewrites the whole file from the in-memory document, so any other edits to the
            ' file made since Load are lost.
            doc.Save(filePath)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "UserPrincipal.Config Chaines de connexions"
    ''' <summary>
    ''' Reads and decrypts MysqlConnectionStringLightLocal using the same user-file-then-template
    ''' order as the mode readers. A decryption or read failure returns an empty string.
    ''' </summary>
    Public Shared Function GetConnectionStringLightLocal() As String
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty
            Dim crypto As New CryptoTools

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "MysqlConnectionStringLightLocal" Then
                        ' Decryption happens as each element is read, so the later fallback test
                        ' checks the decrypted text, not the stored cipher text.
                        fileContent = crypto.decryptString(r.ReadElementString())
                    End If
                End If
            Loop
            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "MysqlConnectionStringLightLocal" Then
                                fileContent = crypto.decryptString(r.ReadElementString())
                            End If
                        End If
                    Loop
                End If
            End If

            r.Close()

            Return fileContent
        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as GetConnectionStringLightLocal, applied to the
    ''' MysqlConnectionStringCompleteLocal element.
    ''' </summary>
    Public Shared Function GetConnectionStringCompleteLocal() As String
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty
            Dim crypto As New CryptoTools

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "MysqlConnectionStringCompleteLocal" Then
                        fileContent = crypto.decryptString(r.ReadElementString())
                    End If
                End If
            Loop
            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "MysqlConnectionStringCompleteLocal" Then
                                fileContent = crypto.decryptString(r.ReadElementString())
                            End If
                        End If
                    Loop
                End If
            End If
            r.Close()

            Return fileContent
        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Same pattern again, applied to MysqlConnectionStringLight. This element is the one written
    ''' by UpdateConnectionStringLightUserfile and ResetXmlConnectionStringLight.
    ''' </summary>
    Public Shared Function GetConnectionStringLight() As String
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty
            Dim crypto As New CryptoTools

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            Do While (r.Read())
                If r.NodeType = XmlNodeType.Element Then
                    If r.Name = "MysqlConnectionStringLight" Then
                        fileContent = crypto.decryptString(r.ReadElementString())
                    End If
                End If
            Loop
            If System.IO.File.Exists(filePath) Then
                If fileContent = String.Empty Then
                    r.Close()
                    r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                    Do While (r.Read())
                        If r.NodeType = XmlNodeType.Element Then
                            If r.Name = "MysqlConnectionStringLight" Then
                                fileContent = crypto.decryptString(r.ReadElementString())
                            End If
                        End If
                    Loop
                End If
            End If

            r.Close()

            Return fileContent
        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Chooses the element according to the mode from GetFonctionnementNetwork, which reads the
    ''' config file separately. When that call fails, its fallback value 2 decides the branch.
    ''' </summary>
    Public Shared Function GetConnectionStringComplete() As String
        Dim r As XmlTextReader = Nothing
        Try
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim fileContent As String = String.Empty
            Dim crypto As New CryptoTools

            If Not (System.IO.File.Exists(filePath)) Then
                r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
            Else
                r = New XmlTextReader(filePath)
            End If

            ' For any mode other than OrdiSeul, the shared MysqlConnectionStringComplete element
            ' is read.
            If GetFonctionnementNetwork() <> InstallerNetworkEnum.OrdiSeul Then
                Do While (r.Read())
                    If r.NodeType = XmlNodeType.Element Then
                        If r.Name = "MysqlConnectionStringComplete" Then
                            fileContent = crypto.DecryptString(r.ReadElementString())
                        End If
                    End If
                Loop
                ' The fallback to the template follows the same rule as in the other readers: only
                ' when the user file exists and gave an empty result.
                If System.IO.File.Exists(filePath) Then
                    If fileContent = String.Empty Then
                        r.Close()
                        r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                        Do While (r.Read())
                            If r.NodeType = XmlNodeType.Element Then
                                If r.Name = "MysqlConnectionStringComplete" Then
                                    fileContent = crypto.decryptString(r.ReadElementString())
                                End If
                            End If
                        Loop
                    End If
                End If
            Else
                ' In OrdiSeul mode the local element is used, giving the same result as
                ' GetConnectionStringCompleteLocal.
                Do While (r.Read())
                    If r.NodeType = XmlNodeType.Element Then
                        If r.Name = "MysqlConnectionStringCompleteLocal" Then
                            fileContent = crypto.decryptString(r.ReadElementString())
                        End If
                    End If
                Loop
                If System.IO.File.Exists(filePath) Then
                    If fileContent = String.Empty Then
                        r.Close()
                        r = New XmlTextReader(My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml")
                        Do While (r.Read())
                            If r.NodeType = XmlNodeType.Element Then
                                If r.Name = "MysqlConnectionStringCompleteLocal" Then
                                    fileContent = crypto.decryptString(r.ReadElementString())
                                End If
                            End If
                        Loop
                    End If
                End If
            End If

            ' A single Close covers whichever reader is open at this point, the first one or the
            ' template reader opened by the fallback.
            r.Close()

            Return fileContent
        Catch ex As Exception
            If Not r Is Nothing Then
                r.Close()
            End If
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Writes only when the user file exists, and reports True even if the inner write returned
    ''' False.
    ''' </summary>
    Public Shared Function UpdateConnectionStringLight(ByVal _ConnexionString As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            If System.IO.File.Exists(filePath) Then
                UpdateConnectionStringLightUserfile(_ConnexionString)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The value is encrypted before it is stored. Readers such as GetConnectionStringLight decrypt
    ''' it, so both directions must use the same CryptoTools scheme.
    ''' </summary>
    Public Shared Function UpdateConnectionStringLightUserfile(ByVal _ConnexionString As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(filePath)

            Dim oRoot As XmlElement = doc.DocumentElement
            For Each xmlChild As XmlNode In oRoot.ChildNodes
                If xmlChild.HasChildNodes Then
                    For Each xmlSubChild As XmlNode In xmlChild.ChildNodes
                        ' Only elements named MysqlConnectionStringLight one level below the
                        ' root's children are updated; the Local variant is left untouched.
                        If xmlSubChild.Name = "MysqlConnectionStringLight" Then
                            xmlSubChild.InnerText = crypto.EncryptString(_ConnexionString)
                        End If
                    Next
                End If
            Next

            doc.Save(filePath)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes only when the user file exists. The complete string is assembled inside
    ''' UpdateConnectionStringCompleteUserfile, not here.
    ''' </summary>
    Public Shared Function UpdateConnectionStringComplete(ByVal _connectionStringLight As String, ByVal _bddName As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            If System.IO.File.Exists(filePath) Then
                UpdateConnectionStringCompleteUserfile(_connectionStringLight, _bddName)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the complete string as the light string plus "database=" plus the name plus fixed
    ''' options. Light "server=h;user id=u;" with name "db1" gives "server=h;user
    ''' id=u;database=db1;Allow User Variables=true;default command timeout=120;SslMode=none;".
    ''' </summary>
    Public Shared Function UpdateConnectionStringCompleteUserfile(ByVal _connectionStringLight As String, ByVal _bddName As String) As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(filePath)

            Dim oRoot As XmlElement = doc.DocumentElement
            For Each xmlChild As XmlNode In oRoot.ChildNodes
                If xmlChild.HasChildNodes Then
                    For Each xmlSubChild As XmlNode In xmlChild.ChildNodes
                        If xmlSubChild.Name = "MysqlConnectionStringComplete" Then
                            ' No separator is inserted before "database=", so the light string has
                            ' to end with ";" for the keys to stay apart.
                            Dim valuesSupp As String = ";Allow User Variables=true;default command timeout=120;"
                            ' Contains is case-sensitive, so a key written as "sslmode" is not
                            ' detected and "SslMode=none;" is still appended.
                            If _connectionStringLight.Contains("SslMode") = False Then
                                valuesSupp &= "SslMode=none;"
                            End If
                            ' Each matching element receives the same newly encrypted value.
                            xmlSubChild.InnerText = crypto.EncryptString(_connectionStringLight & "database=" & _bddName & valuesSupp)
                        End If
                    Next
                End If
            Next

            doc.Save(filePath)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overwrites MysqlConnectionStringLight with a default held encrypted in the code. It does not
    ''' check that the file exists, so a missing user file makes Load throw and the method returns
    ''' False.
    ''' </summary>
    Public Shared Function ResetXmlConnectionStringLight() As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            'Chaine de connexion par defaut
            Dim DefaultConnectionString As String = crypto.decryptString("JlLAYMyIrv1q5EBZalgDsVlNVPLG1PLX5pApya+f4vqCIIaSWn/hDW4ZhuubZRYPXkvEm85+oo0miz0QCEfT5A==")

            ' The default is decrypted above only so that EncryptString can re-encrypt it before
            ' it is written, matching what the readers expect to decrypt.
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(filePath)

            Dim oRoot As XmlElement = doc.DocumentElement
            For Each xmlChild As XmlNode In oRoot.ChildNodes
                If xmlChild.HasChildNodes Then
                    For Each xmlSubChild As XmlNode In xmlChild.ChildNodes
                        If xmlSubChild.Name = "MysqlConnectionStringLight" Then
                            xmlSubChild.InnerText = crypto.EncryptString(DefaultConnectionString)
                        End If
                    Next
                End If
            Next

            doc.Save(filePath)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as ResetXmlConnectionStringLight, but it targets the
    ''' MysqlConnectionStringComplete element. A failure while decrypting, loading or saving returns
    ''' False, and the file is left unchanged.
    ''' </summary>
    Public Shared Function ResetXmlConnectionStringComplete() As Boolean
        Try
            Dim crypto As New CryptoTools
            Dim docPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), m_NomDossierRacine)
            Dim filePath As String = docPath & "\LocaPlanning.User.Config.xml"

            'Chaine de connexion par defaut
            Dim DefaultConnectionString As String = crypto.decryptString("")

            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(filePath)

            Dim oRoot As XmlElement = doc.DocumentElement
            For Each xmlChild As XmlNode In oRoot.ChildNodes
                If xmlChild.HasChildNodes Then
                    For Each xmlSubChild As XmlNode In xmlChild.ChildNodes
                        ' Only the complete element is reset. MysqlConnectionStringCompleteLocal,
                        ' which GetConnectionStringComplete reads in OrdiSeul mode, keeps its
                        ' value.
                        If xmlSubChild.Name = "MysqlConnectionStringComplete" Then
                            xmlSubChild.InnerText = crypto.EncryptString(DefaultConnectionString)
                        End If
                    Next
                End If
            Next

            ' Saving replaces the entire user file with the edited document.
            doc.Save(filePath)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


#End Region


End Class
