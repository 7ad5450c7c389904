' Prepares the per-user working folder under local application data: it creates folders, copies
' seed files from the install directory, upgrades an existing user XML config in place, checks
' browser-emulation registry values and builds the French error texts for the install and load
' stages. GereFichierACopierInRepLocaPlanning is the main entry; it may first back up and delete
' old data through SupprimeInfosDossierLocaPlanning, then calls UpdateChampManquantUserConfigFile,
' whose node upgrades each reload and save the file on their own. Most failures are not rethrown;
' they are appended to the shared strRapport builder, which GereErreurChargement later shows when
' loading fails and the user keeps the old settings.
Imports System.IO
Imports System.Xml
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib.Helper
Imports galrarix.soltetia.CoreStd.Factories
Imports System.Text
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.Configuration

Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Root folder name used in three places: under local application data for the working copy
    ''' (with SoftTools and MySqlLocalServer subfolders read by the launch methods), and under My
    ''' Documents for the Sauvegarde backups.
    ''' </summary>
    Const m_NomDossierRacine As String = "LocaPlanning_v5"

#Region "Messages reçus pendant l'installation"


    ''' <summary>
    ''' Builds the multi-line French text shown after an unhandled install error; each Append is
    ''' followed by AppendLine, which adds Environment.NewLine, so paired AppendLine calls make
    ''' blank lines between paragraphs.
    ''' </summary>
    Private Function CreateMessageErreurNonGereeContactAssistance() As String
        Dim msgErreur As New StringBuilder
        msgErreur.Append("Une erreur non gérée est apparue lors de l'installation !")
        msgErreur.AppendLine()
        msgErreur.AppendLine()
        msgErreur.Append("Les causes possibles du problème peuvent éventuellement être :")
        msgErreur.AppendLine()
        msgErreur.Append("   - La connexion entre votre ordinateur et la base de données s'est interrompue pendant l'installation ")
        msgErreur.AppendLine()
        msgErreur.Append("   - La base de données contient des données corrompues")
        msgErreur.AppendLine()
        msgErreur.Append("   - Un fichier d'une ancienne version de LocaPlanning est vérouillé et le logiciel n'arriva pas à le modifier ")
        msgErreur.AppendLine()
        msgErreur.AppendLine()
        msgErreur.Append(" Vous pouvez éventuellement tenter de résoudre le problème ")
        msgErreur.AppendLine()
        msgErreur.Append("   - En vérifiant la connexion entre votre ordinateur et la base de données ")
        msgErreur.AppendLine()
        msgErreur.Append("   - En nettoyant manuellement la base de données ou en réinstallant MySQL")
        msgErreur.AppendLine()
        msgErreur.Append("   - En redémarrant votre ordinateur ")
        msgErreur.AppendLine()
        msgErreur.Append("   - En installant directement la dernière version du logiciel (télechargement disponible à l'adresse http:\\www.rental-soft.example) ")
        msgErreur.AppendLine()
        msgErreur.AppendLine()
        msgErreur.AppendLine()
        msgErreur.Append("Vous pouvez également contacter le service d'assistance par mail à 'contact@rental-soft.example' (merci de  ")
        msgErreur.AppendLine()
        msgErreur.Append(" décrire le plus précisément possible le soucis rencontré et à l'étape de l'instalaltion où le problème s'est produit")


        Return msgErreur.ToString
    End Function

    ''' <summary>
    ''' Builds the warning shown when the installed database schema is newer than the running
    ''' program; it opens with a blank line so it can be joined after other text.
    ''' </summary>
    Private Function CreateMessageBddTropRecente() As String
        Dim msgBddTropRecente As New StringBuilder
        msgBddTropRecente.AppendLine()
        msgBddTropRecente.Append("La version de base de données actuellement installée est plus récente que la version du logiciel que vous utilisez!")
        msgBddTropRecente.AppendLine()
        msgBddTropRecente.AppendLine()
        msgBddTropRecente.Append("Merci de télécharger et d'installer la dernière version du logiciel (http://www.rental-soft.example) ")
        msgBddTropRecente.AppendLine()
        msgBddTropRecente.AppendLine()

        Return msgBddTropRecente.ToString
    End Function

#End Region

    ''' <summary>
    ''' Shown when startup cannot continue: the user either resets the network setting and the form
    ''' closes, or keeps the settings and sees every error gathered in strRapport during this run.
    ''' </summary>
    Private Sub GereErreurChargement()

        Dim msg As String = "LocaPlanning a rencontré une erreur et ne peut pas continuer." + Environment.NewLine + Environment.NewLine
        ' The network hint is added only when the machine reports no network or the internet check
        ' fails; OrElse skips the internet check when no network is present.
        If My.Computer.Network.IsAvailable = False OrElse CheckForInternetConnection() = False Then
            msg += "Il semble que la connexion réseau de votre ordinateur ne soit pas fonctionnelle, c'est peut être la cause du problème." + Environment.NewLine + Environment.NewLine
        End If
        msg += " Le problème peut également être provoqué par un paramétrage qui se serait mal enregistré lors d'une installation précédente." + Environment.NewLine + Environment.NewLine + " Voulez-vous réinitialiser tous les anciens paramètres pour retenter une installation propre ?"

        ' Yes resets the network mode to the single-machine value through the installer service,
        ' then closes the form so the next launch starts the install again.
        If MessageBox.Show(msg, "Erreur critique", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Stop) = System.Windows.Forms.DialogResult.Yes Then
            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.OrdiSeul) 'on réinitialise le fichier de config

            MessageBox.Show("Le fichier de configuration a été réinitialisé avec succès. Merci de relancer le logiciel pour retenter une nouvelle installation")
            Me.Close()
            Return
        End If

        'si le client a souhaité garder ses anciens paramètres, on affiche les erreurs apparues pendant le lancement du logiciel (envoi d'emails etc..)
        Dim rapportErreurServer As StringBuilder = New StringBuilder("Vous avez souhaitez garder vos anciens paramètres, pour vous aider à trouver l'erreur, voici les erreurs rencontrées lors de l'execution ou de l'installation du logiciel : " + Environment.NewLine + Environment.NewLine)
        ' This appends to the shared strRapport itself rather than to a copy, so a second call in
        ' the same run would repeat the closing note.
        strRapport.AppendLine()
        strRapport.AppendLine()
        strRapport.Append("Bien que le logiciel ne soit pas fonctionnel, vous pourrez signaler le problème rencontré en cliquant sur l'icone ""Signaler un problème"" ")

        MessageBox.Show(rapportErreurServer.ToString + strRapport.ToString, "Erreur fonctionnement logiciel", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

    End Sub

    ''' <summary>
    ''' Asks whether to go ahead with the update even though the old internal database server is
    ''' dropped and earlier data will not be restored; returns True only on Yes, False on No or when
    ''' the box is closed.
    ''' </summary>
    Private Function GereAbandonAncienServeurInterne() As Boolean
        Dim msg As String = ("Le serveur de base de données interne que vous utilisiez a été supprimé de cette version car il causait trop de problèmes." + Environment.NewLine + Environment.NewLine + _
                                " Si vous souhaitez continuer à l'utiliser, ne faîtes pas cette mise à jour." + Environment.NewLine + Environment.NewLine + _
                                " Si vous souhaitez malgré tout effectuer cette mise à jour, cliquez sur oui" + Environment.NewLine + Environment.NewLine + _
                                "Attention si vous continuez, vos précédentes données ne seront pas restaurer, c'est une installation totalement vierge qui sera faite." + Environment.NewLine + _
                                "Si vous souhaitez réutiliser vos ancienne données, il faudra les importer manuellement dans le logiciel." + Environment.NewLine + Environment.NewLine + _
                                "Vous pourrez obtenir de l'aide sur le forum http://www.rental-soft.example")

        If MessageBox.Show(msg, "Erreur", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Steps run in a fixed order inside one Try: an optional reset, folder creation, then seed
    ''' copies. Any exception stops the remaining steps and adds one generic line to strRapport, so
    ''' a failed logo copy, for example, also skips the GUID, config and updater steps.
    ''' </summary>
    Private Sub GereFichierACopierInRepLocaPlanning(ByVal _ResetInfosDossierLocaPlanning As Boolean)
        Try

            ' LocalApplicationData is per user, so each Windows account gets its own working
            ' folder and its own seed files.
            Dim pathAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            'paths now
            Dim pathLocaPlanningConfig As String = (Path.Combine(pathAppData, m_NomDossierRacine & "\"))

            ' Seed files are read from the Installer subfolder next to the executable; a missing
            ' seed file makes File.Copy throw, which ends the method through the Catch.
            Dim pathDossierInstall As String = My.Application.Info.DirectoryPath & "\Installer\LocaPlanning.User.Config.xml"
            Dim emplacementFinFichConfigUser As String = Path.Combine(pathLocaPlanningConfig, "LocaPlanning.User.Config.xml")

            Dim pathImageLogoDossierInstall As String = My.Application.Info.DirectoryPath & "\Installer\LocaPlanning_512.png"
            Dim pathImageLogoDestination As String = Path.Combine(pathLocaPlanningConfig, "LocaPlanning_512.png")

            ' Path.Combine ignores the trailing backslash, so each folder path ends with a
            ' separator and the existence checks match the created folder.
            Dim pathDossierPlugins As String = Path.Combine(pathAppData, m_NomDossierRacine & "\Plugins\")

            ' The GUID folder sits directly under local application data, outside the root folder,
            ' so a reset of the root folder leaves the GUID file in place.
            Dim pathDossierGuid As String = Path.Combine(pathAppData, "WinGuidLoca\")
            Dim emplacementFichierGuid As String = My.Application.Info.DirectoryPath & "\Installer\GuidLoca.xml"
            Dim emplacementFinFichGuid As String = Path.Combine(pathDossierGuid, "GuidLoca.xml")

            Dim FichierLogICal As String = Path.Combine(pathLocaPlanningConfig, "ics")
            Dim FichierAICal As String = Path.Combine(pathLocaPlanningConfig, "ics\loca_ical.ics")

            Dim emplacementFichierBat As String = My.Application.Info.DirectoryPath & "\Installer\updater.bat"
            Dim emplacementFinFichierBat As String = Path.Combine(pathLocaPlanningConfig, "updater.bat")

            ' The reset must run before any creation step, because it may delete the whole root
            ' folder, which the next steps then rebuild from the seed files.
            If _ResetInfosDossierLocaPlanning = True Then
                SupprimeInfosDossierLocaPlanning(pathLocaPlanningConfig)
            End If


            ' si le dossier de configuration du logiciel n'est pas créé (cela veut dire que le logiciel est installé pour la première fois)
            If Not Directory.Exists(pathLocaPlanningConfig) Then
                'on crée le dossier "config"
                Directory.CreateDirectory(pathLocaPlanningConfig)
            End If

            ' Every create or copy step is guarded by an existence check, so an existing user file
            ' is never overwritten, the updater script excepted.
            If Not Directory.Exists(pathDossierGuid) Then
                'on crée le dossier "guid"
                Directory.CreateDirectory(pathDossierGuid)
            End If

            ' The logo is copied only when missing; a newer logo in the install folder does not
            ' replace an existing one.
            If Not File.Exists(pathImageLogoDestination) Then
                'on copie le logo qui vient du dossier bin du logiciel
                File.Copy(pathImageLogoDossierInstall, pathImageLogoDestination)
            End If

            If Not Directory.Exists(pathDossierPlugins) Then
                'on crée le dossier "Plugins"
                Directory.CreateDirectory(pathDossierPlugins)
            End If

            If Not Directory.Exists(FichierLogICal) Then
                'on crée le dossier "ics"
                Directory.CreateDirectory(FichierLogICal)
            End If

            ' File.Create returns an open stream; Dispose closes it at once so the empty calendar
            ' file is not left locked for later writers.
            If Not File.Exists(FichierAICal) Then
                'on crée le fichier ics
                File.Create(FichierAICal).Dispose()
            End If

            ' First run copies the seed GUID file; on later runs it is only upgraded, and only
            ' when the app setting UpdateUserGuidFile equals the string "true".
            If Not File.Exists(emplacementFinFichGuid) Then
                File.Copy(emplacementFichierGuid, emplacementFinFichGuid) 'on copie le guid loca qui vient du dossier bin du logiciel
            Else
                ' A missing setting returns Nothing, which the first test catches before the
                ' string compare; any value other than "true" skips the upgrade.
                If System.Configuration.ConfigurationManager.AppSettings("UpdateUserGuidFile") IsNot Nothing AndAlso _
                       System.Configuration.ConfigurationManager.AppSettings("UpdateUserGuidFile") = "true" Then
                    UpdateChampManquantGuidFile(emplacementFinFichGuid)
                End If
            End If

            ' Same rule for the user config: seed it on first run, otherwise add missing nodes
            ' only when UpdateUserConfigFile equals "true".
            If Not File.Exists(emplacementFinFichConfigUser) Then
                'on copie le fichier user config qui vient du dossier bin du logiciel dans le dossier crée
                File.Copy(pathDossierInstall, emplacementFinFichConfigUser)
            Else
                'sinon on verifie la presence du champ de cryptage de la version de LP, on le crée si il n'existe pas
                If System.Configuration.ConfigurationManager.AppSettings("UpdateUserConfigFile") IsNot Nothing AndAlso _
                       System.Configuration.ConfigurationManager.AppSettings("UpdateUserConfigFile") = "true" Then

                    UpdateChampManquantUserConfigFile(emplacementFinFichConfigUser)
                End If
            End If


            ' The updater script is deleted first so the copy below always takes the current
            ' version from the install folder; the check on the next line therefore always passes
            ' unless the delete failed.
            If File.Exists(emplacementFinFichierBat) Then File.Delete(emplacementFinFichierBat)

            If Not File.Exists(emplacementFinFichierBat) Then
                'on copie le fichier updater qui vient du dossier bin du logiciel
                File.Copy(emplacementFichierBat, emplacementFinFichierBat)
            End If
        Catch ex As Exception
            ' The exception text is dropped; only this fixed line, followed by a blank line,
            ' reaches the report shown by GereErreurChargement.
            strRapport.Append("Erreur création dossier de configuration locaplanning ")
            strRapport.AppendLine()
            strRapport.AppendLine()
        End Try
    End Sub
    'change la clé de registre pour eviter les erreurs de version recente de IE
    Private Sub UpdateBasedeRegistre()
        ' Only the browser-emulation check runs at present; this wrapper keeps all registry
        ' updates behind one call.
        UpdateIeEmulation()
    End Sub

    ''' <summary>
    ''' Checks for the executable's value in the browser-emulation feature-control key and starts
    ''' the separate helper program when it is missing; any exception is swallowed, so the calling
    ''' setup goes on.
    ''' </summary>
    Private Sub UpdateIeEmulation()
        Try
            ' On a 64-bit system both the native key and the Wow6432Node key for 32-bit programs
            ' are checked; a 32-bit system has only the native one.
            Dim x64 As Boolean = Environment.Is64BitOperatingSystem
            Dim x86RegKeyPath As String = ""
            Dim x64RegKeyPath As String = ""
            Dim registerIeLocPresent As Boolean = True

            If x64 Then
                x86RegKeyPath = "SOFTWARE\Microsoft\Internet Explorer\MAIN\FeatureControl\FEATURE_BROWSER_EMULATION"
                System.Console.WriteLine("Création clé ie emulation 64 bit")
                x64RegKeyPath = "SOFTWARE\Wow6432Node\Microsoft\Internet Explorer\MAIN\FeatureControl\FEATURE_BROWSER_EMULATION"
                ' The value name is the executable file name, matched exactly by
                ' VerifiePresenceRegKeySuite.
                registerIeLocPresent = VerifiePresenceRegKey("LocaPlanning.exe", x86RegKeyPath)
                ' AndAlso skips the second lookup when the first already reports the value
                ' missing; the helper is launched if either view lacks it.
                registerIeLocPresent = registerIeLocPresent AndAlso VerifiePresenceRegKey("LocaPlanning.exe", x64RegKeyPath)
            Else
                System.Console.WriteLine("Création clé ie emulation 32 bit")
                x86RegKeyPath = "SOFTWARE\Microsoft\Internet Explorer\MAIN\FeatureControl\FEATURE_BROWSER_EMULATION"
                registerIeLocPresent = VerifiePresenceRegKey("LocaPlanning.exe", x86RegKeyPath)
            End If

            ' The helper is started without waiting, so the values may still be missing when this
            ' method returns.
            If registerIeLocPresent = False Then
                LanceProgrammeGestionRegKey()
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the value exists or when the key itself cannot be opened (OpenSubKey
    ''' returns Nothing), and False when the value is missing or opening throws, for example on
    ''' denied access. A missing key therefore does not trigger the helper, but an access error
    ''' does.
    ''' </summary>
    Private Function VerifiePresenceRegKey(ByVal _keyName As String, _KeyPath As String) As Boolean
        Try

            ' Using closes the key handle on every return path, including the early Return inside
            ' the block.
            Using RootKey As RegistryKey = Registry.LocalMachine.OpenSubKey(_KeyPath, RegistryKeyPermissionCheck.ReadSubTree)
                If Not RootKey Is Nothing Then
                    Return VerifiePresenceRegKeySuite(RootKey, _keyName)
                Else
                    ' A missing key counts as present, so no helper launch is asked for.
                    Return True
                End If
            End Using
        Catch ex As Exception
        End Try

        ' Reached only when opening or reading throws, since both branches above return from
        ' inside the Using.
        Return False
    End Function

    ''' <summary>
    ''' Looks for a value name in the open key; Contains on the name array is the LINQ extension, so
    ''' the match is exact and case-sensitive even though registry names are not.
    ''' </summary>
    Private Function VerifiePresenceRegKeySuite(ByVal RootKey As Microsoft.Win32.RegistryKey, _KeyName As String) As Boolean
        If RootKey.GetValueNames.Contains(_KeyName) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts the registry helper from the SoftTools subfolder of the working folder. A missing
    ''' file or a failing start adds a line to strRapport, and nothing is returned to the caller.
    ''' </summary>
    Public Sub LanceProgrammeGestionRegKey()
        Try
            Dim pathAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Dim ProcessToCope As String = Path.Combine(pathAppData, m_NomDossierRacine & "\SoftTools\GestionRegLoca.exe")
            ' Process.Start runs the helper as a separate process and does not wait for it to
            ' finish.
            If File.Exists(ProcessToCope) Then

                Process.Start(ProcessToCope)

            Else
                ' The helper is expected in the working folder, so it is found only after
                ' something has put it there.
                strRapport.Append("Erreur: Le logiciel de mise à jour de la base de registre introuvable")
                strRapport.AppendLine()
                strRapport.AppendLine()
            End If
        Catch ex As Exception
            strRapport.Append("Erreur catch :: Exec logiciel de mise à jour de la base de registre introuvable")
            strRapport.AppendLine()
            strRapport.AppendLine()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for a stored XML version that is empty or at most 102. It copies the working
    ''' folder into My Documents\root\Sauvegarde, renames that copy with a timestamp, stops the
    ''' local database server and its process, then deletes the working folder recursively. Newer
    ''' versions leave everything untouched.
    ''' </summary>
    Private Sub SupprimeInfosDossierLocaPlanning(_LocalAppDataPath As String)
        ' The version is read through the installer service before anything is deleted; a
        ' non-numeric value makes CInt throw, and the exception reaches the Catch of the calling
        ' setup method.
        Dim strVersion As String = m_svcInstaller.GetVersionXmlFile

        ' OrElse keeps CInt from running on an empty string. For example, "95" or an empty value
        ' leads to a reset, while "103" does not.
        If String.IsNullOrEmpty(strVersion) OrElse CInt(strVersion) <= 102 Then
            ' The backup folder is built under My Documents, not local application data, so it
            ' survives the deletion below.
            Dim dossierSauv As String = System.IO.Path.Combine(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), m_NomDossierRacine), "Sauvegarde")

            'on verifie si l'app data loca planning existe
            If System.IO.Directory.Exists(_LocalAppDataPath) Then
                'si le dossier sauvegarde n'existe pas, on le crée
                If System.IO.Directory.Exists(dossierSauv) = False Then
                    System.IO.Directory.CreateDirectory(dossierSauv)
                End If

                'si présence du dossier sauvegarde, on copie les infos de app data
                If System.IO.Directory.Exists(dossierSauv) AndAlso _
                        System.IO.Directory.Exists(_LocalAppDataPath) Then

                    ' CopyDirectory is called without Overwrite, so files already in a leftover
                    ' Sauvegarde folder are kept and only new names are added. It reports its own
                    ' errors and never throws to here, so the rename and the deletion still run
                    ' after a failed copy. The timestamp in the new name uses H for the hour
                    ' without zero padding: 9:05:07 gives _Hmmss as 90507, while 14:05:07 gives
                    ' 140507.
                    CopyDirectory(_LocalAppDataPath, dossierSauv)
                    'on renomme le dossier sauvegarde avec la date
                    Rename(dossierSauv, System.IO.Path.Combine(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), m_NomDossierRacine), "Sauvegarde" + DateTime.Now.ToString("_yyyy-MM-dd_Hmmss")))

                End If

                ' The server is stopped and its process killed before the delete, since files held
                ' open by the running database would make Directory.Delete fail.
                If System.IO.Directory.Exists(_LocalAppDataPath) Then
                    'arrêt du serveur bdd locale
                    Call EteindServerBddLocal()
                    'arrêt du processus mysql
                    Call Killprocess("mysqld-opt")
                    ' Recursive delete; any failure here ends the calling setup through its Catch.
                    System.IO.Directory.Delete(_LocalAppDataPath, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True once a match is killed. It returns False when no process matches or when
    ''' listing or killing throws. It waits for the killed process to exit.
    ''' </summary>
    Public Function Killprocess(ByVal processname As String) As Boolean
        ' Only the first process whose name matches exactly is killed; other instances with the
        ' same name keep running. The name has no .exe extension, as ProcessName requires.
        Try
            Dim p() As Process
            p = Process.GetProcesses()
            For i = 0 To p.GetUpperBound(0)
                If p(i).ProcessName = processname Then
                    p(i).Kill()
                    ' WaitForExit has no timeout, so the call blocks until the killed process has
                    ' ended.
                    p(i).WaitForExit()
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kept so the GUID upgrade branch has a place to go; it currently changes nothing.
    ''' </summary>
    Private Sub UpdateChampManquantGuidFile(_xmlGuidFilePath As String)
        'rien de particulier à ce jour
    End Sub


    ''' <summary>
    ''' Order matters: UpdateOfflineInfo adds children under Register, so it must run after
    ''' UpdateRegisterUserNode has made sure Register exists. Each step loads and saves the file on
    ''' its own, so a failure in one step shows a message box and the remaining steps still run.
    ''' </summary>
    Private Sub UpdateChampManquantUserConfigFile(_xmlUserFilePathConfig As String)
        UpdateRegisterUserNode(_xmlUserFilePathConfig)
        UpdateNetworkVPSNode(_xmlUserFilePathConfig)
        UpdatePluginNode(_xmlUserFilePathConfig)
        UpdateConditionGeneralAcceptationNode(_xmlUserFilePathConfig)
        UpdateTableauBordInDemarrageNode(_xmlUserFilePathConfig)
        UpdateOfflineInfo(_xmlUserFilePathConfig)
        UpdateBlockMajLogiciel(_xmlUserFilePathConfig)
    End Sub

    ''' <summary>
    ''' Adds a Register section with encrypted default values only when the root has no Register
    ''' child, so repeated runs leave the file unchanged.
    ''' </summary>
    Private Sub UpdateRegisterUserNode(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                ' SelectSingleNode with a bare name looks only at direct children of the root
                ' element.
                If noeudUserConfig.SelectSingleNode("Register") Is Nothing Then
                    ' The first FichierConfig element anywhere is the anchor. InsertAfter throws
                    ' if it is not a direct child of the root, which ends in the message box; when
                    ' no such element exists, Item(0) is Nothing and InsertAfter puts the new node
                    ' first among the root's children.
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim RegisterNode As XmlNode = userConfigDoc.CreateElement("Register")
                    Dim RegisterUserIdNode As XmlNode = userConfigDoc.CreateElement("RegisterUserId")
                    Dim RegisterUserMailNode As XmlNode = userConfigDoc.CreateElement("RegisterUserMail")
                    Dim RegisterUserLoginNode As XmlNode = userConfigDoc.CreateElement("RegisterUserLogin")
                    Dim RegisterUserPwdNode As XmlNode = userConfigDoc.CreateElement("RegisterUserPwd")
                    Dim RegisterTrial As XmlNode = userConfigDoc.CreateElement("NbTrial")

                    ' All four fields hold the same fixed string encrypted through m_crypto, so
                    ' each gets whatever that helper produces for it.
                    RegisterUserIdNode.InnerText = m_crypto.EncryptString("XXXX")
                    RegisterUserMailNode.InnerText = m_crypto.EncryptString("XXXX")
                    RegisterUserLoginNode.InnerText = m_crypto.EncryptString("XXXX")
                    RegisterUserPwdNode.InnerText = m_crypto.EncryptString("XXXX")

                    'ecrit la valeur chiffrée du nb d'utilisation possible
                    RegisterTrial.InnerText = "1L2R4C5lLEM="

                    RegisterNode.AppendChild(RegisterUserIdNode)
                    RegisterNode.AppendChild(RegisterUserMailNode)
                    RegisterNode.AppendChild(RegisterUserLoginNode)
                    RegisterNode.AppendChild(RegisterUserPwdNode)
                    ' The trial count is written as a fixed, already encrypted text rather than
                    ' through m_crypto.
                    RegisterNode.AppendChild(RegisterTrial)

                    ' Each section is inserted right after the same anchor, so sections added
                    ' later in one upgrade pass sit closer to it. With every section missing, the
                    ' final order is FichierConfig, maj, Dashboard, Cg, Plugins, Vps, Register.
                    noeudUserConfig.InsertAfter(RegisterNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Vps section of six encrypted connection fields when the root lacks one; it follows
    ''' the same load, check, insert and save pattern as the Register upgrade.
    ''' </summary>
    Private Sub UpdateNetworkVPSNode(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                ' Only the presence of Vps is tested; a Vps section that already exists but lacks
                ' some of these children is not completed.
                If noeudUserConfig.SelectSingleNode("Vps") Is Nothing Then
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim vpsNode As XmlNode = userConfigDoc.CreateElement("Vps")
                    'ajout du noeud vps 
                    Dim ClientCleVPSNode As XmlNode = userConfigDoc.CreateElement("CustomerVPSKey")
                    Dim HostNode As XmlNode = userConfigDoc.CreateElement("Host")
                    Dim LoginNode As XmlNode = userConfigDoc.CreateElement("Login")
                    Dim PasswordNode As XmlNode = userConfigDoc.CreateElement("Password")
                    Dim PortNode As XmlNode = userConfigDoc.CreateElement("Port")
                    Dim BddNameNode As XmlNode = userConfigDoc.CreateElement("BddName")

                    ClientCleVPSNode.InnerText = m_crypto.EncryptString("XXXX")
                    HostNode.InnerText = m_crypto.EncryptString("XXXX")
                    LoginNode.InnerText = m_crypto.EncryptString("XXXX")
                    PasswordNode.InnerText = m_crypto.EncryptString("XXXX")
                    PortNode.InnerText = m_crypto.EncryptString("XXXX")
                    BddNameNode.InnerText = m_crypto.EncryptString("XXXX")

                    vpsNode.AppendChild(ClientCleVPSNode)
                    vpsNode.AppendChild(HostNode)
                    vpsNode.AppendChild(LoginNode)
                    vpsNode.AppendChild(PasswordNode)
                    vpsNode.AppendChild(PortNode)
                    vpsNode.AppendChild(BddNameNode)

                    noeudUserConfig.InsertAfter(vpsNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Plugins section holding one encrypted customer key when the root has no Plugins
    ''' child.
    ''' </summary>
    Private Sub UpdatePluginNode(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                If noeudUserConfig.SelectSingleNode("Plugins") Is Nothing Then
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim pluginNode As XmlNode = userConfigDoc.CreateElement("Plugins")
                    'ajout du noeud plugin 
                    Dim PluginClientCleNode As XmlNode = userConfigDoc.CreateElement("CustomerPluginKey")
                    PluginClientCleNode.InnerText = m_crypto.EncryptString("XXXX")
                    pluginNode.AppendChild(PluginClientCleNode)

                    ' The file is saved only when a node was added, so a config that is already up
                    ' to date is not rewritten.
                    noeudUserConfig.InsertAfter(pluginNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Adds a Cg section holding an encrypted VersionCG value when the root lacks one.
    ''' </summary>
    Private Sub UpdateConditionGeneralAcceptationNode(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim CGVersion = My.Application.Info.Version.Major.ToString + "-" + My.Application.Info.Version.Minor.ToString + "-" + My.Application.Info.Version.Build.ToString + "-" + My.Application.Info.Version.Revision.ToString
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                ' Nothing is saved when Cg already exists.
                If noeudUserConfig.SelectSingleNode("Cg") Is Nothing Then
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim CgNode As XmlNode = userConfigDoc.CreateElement("Cg")
                    'ajout du noeud CG 
                    Dim CgVersionNode As XmlNode = userConfigDoc.CreateElement("VersionCG")

                    CgVersionNode.InnerText = m_crypto.EncryptString("XXXX")

                    CgNode.AppendChild(CgVersionNode)


                    noeudUserConfig.InsertAfter(CgNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Dashboard section whose ShowInStart value starts as "true", encrypted.
    ''' </summary>
    Private Sub UpdateTableauBordInDemarrageNode(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                If noeudUserConfig.SelectSingleNode("Dashboard") Is Nothing Then
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim dashBoardNode As XmlNode = userConfigDoc.CreateElement("Dashboard")
                    'ajout du noeud tableau de bord demarrage 
                    Dim ShowInStart As XmlNode = userConfigDoc.CreateElement("ShowInStart")
                    ' The stored default is the encrypted word "true"; readers must decrypt it
                    ' before comparing.
                    ShowInStart.InnerText = m_crypto.EncryptString("true")
                    dashBoardNode.AppendChild(ShowInStart)

                    noeudUserConfig.InsertAfter(dashBoardNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Completes an existing Register section with three encrypted values instead of adding a new
    ''' section, so it depends on Register being present.
    ''' </summary>
    Private Sub UpdateOfflineInfo(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                ' Both tests read the first Register child of the root, and the section is
                ' completed only when RegisterUserKY is missing. A file with no Register section
                ' is left unchanged.
                If noeudUserConfig.SelectSingleNode("Register") IsNot Nothing AndAlso noeudUserConfig.SelectSingleNode("Register").SelectSingleNode("RegisterUserKY") Is Nothing Then
                    ' GetElementsByTagName searches the whole document, while the test above
                    ' looked only at root children; with a single Register directly under the
                    ' root, both find the same element.
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("Register").Item(0)

                    Dim RegisterUserKYNode As XmlNode = userConfigDoc.CreateElement("RegisterUserKY")
                    RegisterUserKYNode.InnerText = m_crypto.EncryptString("XXXX")

                    Dim RegisterUserDKYNode As XmlNode = userConfigDoc.CreateElement("RegisterUserDKY")
                    ' Both date fields start at 2000-01-01, encrypted in the same way as the other
                    ' values.
                    RegisterUserDKYNode.InnerText = m_crypto.EncryptString("2000-01-01")

                    Dim RegisterUserLCVNode As XmlNode = userConfigDoc.CreateElement("RegisterUserLCV")
                    RegisterUserLCVNode.InnerText = m_crypto.EncryptString("2000-01-01")

                    ' AppendChild places the three new values after any existing Register
                    ' children.
                    noeudrefer.AppendChild(RegisterUserKYNode)
                    noeudrefer.AppendChild(RegisterUserDKYNode)
                    noeudrefer.AppendChild(RegisterUserLCVNode)

                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a maj section whose BlockMaj value starts as "false", encrypted, when the root lacks
    ''' one.
    ''' </summary>
    Private Sub UpdateBlockMajLogiciel(_xmlUserFilePathConfig As String)
        Try
            If System.IO.File.Exists(_xmlUserFilePathConfig) Then
                Dim userConfigDoc As New XmlDocument
                userConfigDoc.Load(_xmlUserFilePathConfig)
                Dim noeudUserConfig As XmlNode = userConfigDoc.DocumentElement
                If noeudUserConfig.SelectSingleNode("maj") Is Nothing Then
                    Dim noeudrefer As XmlNode = userConfigDoc.GetElementsByTagName("FichierConfig").Item(0)
                    Dim MajNode As XmlNode = userConfigDoc.CreateElement("maj")
                    'ajout du noeud blocage des mises à jour 
                    Dim BlockMaj As XmlNode = userConfigDoc.CreateElement("BlockMaj")
                    ' The default leaves updates enabled; the value is stored encrypted like the
                    ' other sections.
                    BlockMaj.InnerText = m_crypto.EncryptString("false")
                    MajNode.AppendChild(BlockMaj)

                    ' Inserted after the anchor like the other sections, so it ends up closest to
                    ' FichierConfig when added in the same pass.
                    noeudUserConfig.InsertAfter(MajNode, noeudrefer)
                    userConfigDoc.Save(_xmlUserFilePathConfig)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether the root element of the given XML file has a direct child with that name. It
    ''' has no error handling, so a missing or malformed file throws to the caller.
    ''' </summary>
    Private Function CheckPresenceNode(_xmlFilePath As String, _nomNoeud As String) As Boolean
        Dim userConfigDoc As XmlDocument = New XmlDocument
        userConfigDoc.Load(_xmlFilePath)

        ' A name with XPath syntax is evaluated as XPath, so it is matched only against direct
        ' children of the root.
        If userConfigDoc.DocumentElement.SelectSingleNode(_nomNoeud) Is Nothing Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Recursively copies files and subfolders from SourcePath into DestPath, creating DestPath
    ''' when its parent exists. Errors, including the ones it throws itself, are caught at each
    ''' level and only recorded in strRapport, so callers never see an exception.
    ''' </summary>
    Public Sub CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, Optional ByVal Overwrite As Boolean = False)
        Try

            Dim SourceDir As DirectoryInfo = New DirectoryInfo(SourcePath)
            Dim DestDir As DirectoryInfo = New DirectoryInfo(DestPath)

            ' the source directory must exist, otherwise throw an exception
            If SourceDir.Exists Then

                ' if destination SubDir's parent SubDir does not exist throw an exception
                If Not DestDir.Parent.Exists Then
                    Throw New DirectoryNotFoundException _
                            ("Destination directory does not exist: " & DestDir.Parent.FullName)
                End If

                ' Only the last folder level is created; a missing parent was rejected just above.
                If Not DestDir.Exists Then
                    DestDir.Create()
                End If


                ' copy all the files into the new destination
                For Each TempFile In SourceDir.GetFiles()

                    ' With Overwrite False, existing target files are skipped one by one rather
                    ' than failing the whole copy.
                    If Overwrite Then
                        ' if overwrite is true, then simply overwrite the file
                        TempFile.CopyTo(Path.Combine(DestDir.FullName, TempFile.Name), True)
                    Else
                        ' if overwrite is false, only copy the file if it does not exist
                        ' this is done to avoid an IOException if a file already exists
                        ' this way the other files can still get copied over
                        If Not File.Exists(Path.Combine(DestDir.FullName, TempFile.Name)) Then
                            TempFile.CopyTo(Path.Combine(DestDir.FullName, TempFile.Name), False)
                        End If
                    End If

                Next

                ' copy all the sub-directories by recursively calling this same routine
                For Each SourceSubDir In SourceDir.GetDirectories()
                    ' Each recursive call has its own Try, so a failing subfolder is recorded and
                    ' its siblings are still copied.
                    CopyDirectory(SourceSubDir.FullName, Path.Combine(DestDir.FullName, SourceSubDir.Name), Overwrite)
                Next
            Else
                strRapport.Append("Source directory does not exist :: CopyDirectory")
                strRapport.AppendLine()
                strRapport.AppendLine()
                ' This exception is caught by the Catch of this same call, so a missing source
                ' yields two report entries and a normal return.
                Throw New DirectoryNotFoundException("Source directory does not exist: " & SourceDir.FullName)
            End If
        Catch ex As Exception
            ' The exception message is dropped; only this fixed marker is recorded.
            strRapport.Append("Erreur catch :: CopyDirectory")
            strRapport.AppendLine()
            strRapport.AppendLine()
        End Try
    End Sub


    ''' <summary>
    ''' Starts the local database server through mysql_start.bat in the working folder. Shell runs
    ''' it minimized and does not wait, so the server may not be ready when this returns; a missing
    ''' script or an error is recorded in strRapport.
    ''' </summary>
    Private Function DemarreServerBddLocal() As Boolean
        Try
            'lance le serveur
            Dim pathAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Dim ProcessToCope As String = Path.Combine(pathAppData, m_NomDossierRacine & "\MySqlLocalServer\mysql_start.bat")

            If File.Exists(ProcessToCope) Then
                ' Without the wait argument, Shell returns as soon as the script is launched.
                Shell(ProcessToCope, AppWinStyle.MinimizedFocus)
            Else
                strRapport.Append("Erreur: Le fichier de démarrage du serveur de base de données local est introuvable :: DemarreServerBddLocal")
                strRapport.AppendLine()
                strRapport.AppendLine()
            End If
        Catch ex As Exception
            strRapport.Append("Erreur catch :: DemarreServerBddLocal")
            strRapport.AppendLine()
            strRapport.AppendLine()
        End Try
    End Function

    ''' <summary>
    ''' Stops the local database server through mysql_stop.bat in the working folder and records a
    ''' failure in strRapport. SupprimeInfosDossierLocaPlanning calls it before the process kill and
    ''' the folder delete.
    ''' </summary>
    Private Function EteindServerBddLocal() As Boolean
        Try
            'arrête le serveur
            Dim pathAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Dim ProcessToCope As String = Path.Combine(pathAppData, m_NomDossierRacine & "\MySqlLocalServer\mysql_stop.bat")

            If File.Exists(ProcessToCope) Then
                ' Runs the stop script and waits for it to finish; a missing script or an
                ' exception returns False.
                Shell(ProcessToCope, AppWinStyle.MinimizedFocus, True)
                Return True
            Else
                strRapport.Append("Erreur: Le serveur local Mysql n'a pas pu etre coupé, celui ci est toujours en fonction")
                strRapport.AppendLine()
                strRapport.AppendLine()
                Return False
            End If
        Catch ex As Exception
            strRapport.Append("Erreur catch :: CouperServerBddLocalImpossible")
            strRapport.AppendLine()
            strRapport.AppendLine()
            Return False
        End Try
    End Function
End Class
