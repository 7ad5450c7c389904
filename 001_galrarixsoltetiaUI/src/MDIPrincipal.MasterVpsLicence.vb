Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm

Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.ComponentModel.ByteConverter
Imports System.Configuration
Imports System.Deployment
Imports System.Deployment.Application
Imports System.Xml
Imports System.Xml.XPath

Imports System.Runtime.InteropServices

Partial Public Class MDIPrincipal
    Inherits Form

    ''' <summary>
    ''' Hands the same four master database connection strings and hosts (principal, secondary,
    ''' tertiary and backup) to the version, installer, payment and user services, then gives each
    ''' web service its own pair of principal and secondary settings. Only after every service has
    ''' been set up does it probe which master is reachable. The order of the three blocks does not
    ''' matter, but all of them must run before the probe.
    ''' </summary>
    Private Sub DefinitMasterConnectionStringVPS()
        Try
            '----------------------------------------------------------------
            '     NVELLE PROCEDURE
            '----------------------------------------------------------------
            'Lib lg / Controle de connexion Internet et au master
            m_svcVersionLogiciel.DefinitMasterConnectionStringPrincipalVPS(m_MasterConnectionStringVPS_Principal, m_MasterHostVPS_Principal, True)
            m_svcVersionLogiciel.DefinitMasterConnectionStringSecondaireVPS(m_MasterConnectionStringVPS_Secondaire, m_MasterHostVPS_Secondaire, True)
            m_svcVersionLogiciel.DefinitMasterConnectionStringTertiaireVPS(m_MasterConnectionStringVPS_Tertiaire, m_MasterHostVPS_Tertiaire, True)
            m_svcVersionLogiciel.DefinitMasterConnectionStringSecoursVPS(m_MasterConnectionStringSimpleBdd_Secours, m_MasterHostSimpleBdd_Secours, True)
            'Param installer - module installeur 
            m_svcInstaller.DefinitMasterConnectionStringPrincipalVPS(m_MasterConnectionStringVPS_Principal, m_MasterHostVPS_Principal, True)
            m_svcInstaller.DefinitMasterConnectionStringSecondaireVPS(m_MasterConnectionStringVPS_Secondaire, m_MasterHostVPS_Secondaire, True)
            m_svcInstaller.DefinitMasterConnectionStringTertiaireVPS(m_MasterConnectionStringVPS_Tertiaire, m_MasterHostVPS_Tertiaire, True)
            m_svcInstaller.DefinitMasterConnectionStringSecoursVPS(m_MasterConnectionStringSimpleBdd_Secours, m_MasterHostSimpleBdd_Secours, True)
            'Param paiement - non lie a utilisateurlogiciel
            m_svcPaiementBase.DefinitMasterConnectionStringPrincipalVPS(m_MasterConnectionStringVPS_Principal, m_MasterHostVPS_Principal, True)
            m_svcPaiementBase.DefinitMasterConnectionStringSecondaireVPS(m_MasterConnectionStringVPS_Secondaire, m_MasterHostVPS_Secondaire, True)
            m_svcPaiementBase.DefinitMasterConnectionStringTertiaireVPS(m_MasterConnectionStringVPS_Tertiaire, m_MasterHostVPS_Tertiaire, True)
            ' Unlike the other backup-host calls in this method, this payment-service call passes
            ' False as the third argument, so the payment service gets its backup settings with a
            ' different flag from the version, installer and user services.
            m_svcPaiementBase.DefinitMasterConnectionStringSecoursVPS(m_MasterConnectionStringSimpleBdd_Secours, m_MasterHostSimpleBdd_Secours, False)
            'Param user login
            m_svcUtilisateur.DefinitMasterConnectionStringPrincipalVPS(m_MasterConnectionStringVPS_Principal, m_MasterHostVPS_Principal, True)
            m_svcUtilisateur.DefinitMasterConnectionStringSecondaireVPS(m_MasterConnectionStringVPS_Secondaire, m_MasterHostVPS_Secondaire, True)
            m_svcUtilisateur.DefinitMasterConnectionStringTertiaireVPS(m_MasterConnectionStringVPS_Tertiaire, m_MasterHostVPS_Tertiaire, True)
            m_svcUtilisateur.DefinitMasterConnectionStringSecoursVPS(m_MasterConnectionStringSimpleBdd_Secours, m_MasterHostSimpleBdd_Secours, True)

            'Parametre Paiement
            m_svcPaiementBase.DefinitConnectionStringWWW_Paiement_Principal(m_ConnectionStringWWW_Paiement_Principal, m_HostWWW_Paiement_Principal, True)
            m_svcPaiementBase.DefinitConnectionStringWWW_Paiement_Secondaire(m_ConnectionStringWWW_Paiement_Secondaire, m_HostWWW_Paiement_Secondaire, True)

            'Parametre lib web installer
            m_svcInstaller.DefinitConnectionStringWWW_Principal(m_ConnectionStringWWW_Principal, m_HostWWW_Principal, True)
            m_svcInstaller.DefinitConnectionStringWWW_Secondaire(m_ConnectionStringWWW_Secondaire, m_HostWWW_Secondaire, True)
            'lib web annonce
            m_svcAnnonce.DefinitConnectionStringWWW_Annonce_Principal(m_ConnectionStringWWW_Annonce_Principal, m_HostWWW_Annonce_Principal, True)
            m_svcAnnonce.DefinitConnectionStringWWW_Annonce_Secondaire(m_ConnectionStringWWW_Annonce_Secondaire, m_HostWWW_Annonce_Secondaire, True)
            'Parametre lib web image stocke
            m_svcImageStored.DefinitConnectionStringWWW_Image_Principal(m_ConnectionStringWWW_Image_Principal, m_HostWWW_Image_Principal, True)
            m_svcImageStored.DefinitConnectionStringWWW_Image_Secondaire(m_ConnectionStringWWW_Image_Secondaire, m_HostWWW_Image_Secondaire, True)
            'Parametre lib fichier joint
            m_svcFichierJoint.DefinitConnectionStringWWW_FichierJoint_Principal(m_ConnectionStringWWW_FichierJoint_Principal, m_HostWWW_FichierJoint_Principal, True)
            m_svcFichierJoint.DefinitConnectionStringWWW_FichierJoint_Secondaire(m_ConnectionStringWWW_FichierJoint_Secondaire, m_HostWWW_FichierJoint_Secondaire, True)
            'Parametre geo 
            m_svcLocalisation.DefinitConnectionStringWWW_Geo_Principal(m_ConnectionStringWWW_Geo_Principal, m_HostWWW_Image_Principal, True)
            m_svcLocalisation.DefinitConnectionStringWWW_Geo_Secondaire(m_ConnectionStringWWW_Geo_Secondaire, m_HostWWW_Image_Secondaire, True)

            ' The probe runs only if every call above succeeded. If any service setup throws, the
            ' catch below runs instead and the probe never happens.
            ConfigureConnexionAuMasterVPS()

        Catch ex As Exception
            ' If setup fails, every master flag and the HTTP-only flag are cleared, so callers see
            ' that no master is reachable. m_ConnectionInternet_OK is not touched here and keeps
            ' whatever value it had before.
            m_MasterHostPrimaire_OK = False
            m_MasterHostSecondaire_OK = False
            m_MasterHostTertiaire_OK = False
            m_MasterHostSimpleBdd_Secours_OK = False
            m_AuMoinsUnMasterHostAccessible = False
            m_ModeHttpPortOnly = False
        End Try
    End Sub

#Region "Procedure de setup pour connexion au Master / externalisation VPS"

    ''' <summary>
    ''' Teste la connexion Internet et definit si elle est utilisable ou non
    ''' Determine le premier master VPS accessible
    ''' </summary>
    Private Sub ConfigureConnexionAuMasterVPS()
        ' Decides the connection state in a fixed order: internet, then the firewall port check,
        ' then the chosen port, then each master in priority order. Every branch sets all six
        ' flags, so at most one of the four host flags ends up True.
        ' m_AuMoinsUnMasterHostAccessible is True exactly when one of them is.
        Try
            ' With no internet connection the method skips straight to the final Else, and no host
            ' is ever pinged.
            If m_HelperVPS.CheckForInternetConnection = True Then
                m_ConnectionInternet_OK = True
                ' The result of the port check decides whether a direct database connection is
                ' tried at all. The same check is expected to set m_PortOpenAUtiliser, which is
                ' read on the next line.
                Dim _portOuverts_OK As Boolean = VerifieOuverturePortTCPMySQLinFirewall()
                If _portOuverts_OK = True Then
                    ' Port 80 means only HTTP can get through. In that case the direct database
                    ' tests are skipped and the form switches to HTTP-only mode with no master
                    ' marked reachable.
                    If m_PortOpenAUtiliser <> 80 Then
                        ' A master counts as reachable only if it answers a ping and a real
                        ' database connection to it can also be opened. The principal master is
                        ' tried first.
                        If m_HelperVPS.TestHostConnectionByPing(m_MasterHostVPS_Principal) = True And m_HelperVPS.TestOuvertureReelleBddConnection(m_MasterConnectionStringVPS_Principal) = True Then
                            m_MasterHostPrimaire_OK = True
                            m_MasterHostSecondaire_OK = False
                            m_MasterHostTertiaire_OK = False
                            m_MasterHostSimpleBdd_Secours_OK = False
                            m_AuMoinsUnMasterHostAccessible = True
                            m_ModeHttpPortOnly = False
                        ElseIf m_HelperVPS.TestHostConnectionByPing(m_MasterHostVPS_Secondaire) = True AndAlso m_HelperVPS.TestOuvertureReelleBddConnection(m_MasterConnectionStringVPS_Secondaire) = True Then
                            m_MasterHostPrimaire_OK = False
                            m_MasterHostSecondaire_OK = True
                            m_MasterHostTertiaire_OK = False
                            m_MasterHostSimpleBdd_Secours_OK = False
                            m_AuMoinsUnMasterHostAccessible = True
                            m_ModeHttpPortOnly = False
                        ElseIf m_HelperVPS.TestHostConnectionByPing(m_MasterHostVPS_Tertiaire) = True AndAlso m_HelperVPS.TestOuvertureReelleBddConnection(m_MasterConnectionStringVPS_Tertiaire) = True Then
                            m_MasterHostPrimaire_OK = False
                            m_MasterHostSecondaire_OK = False
                            m_MasterHostTertiaire_OK = True
                            m_MasterHostSimpleBdd_Secours_OK = False
                            m_AuMoinsUnMasterHostAccessible = True
                            m_ModeHttpPortOnly = False
                        ElseIf m_HelperVPS.TestHostConnectionByPing(m_MasterHostSimpleBdd_Secours) = True AndAlso m_HelperVPS.TestOuvertureReelleBddConnection(m_MasterConnectionStringSimpleBdd_Secours) = True Then
                            m_MasterHostPrimaire_OK = False
                            m_MasterHostSecondaire_OK = False
                            m_MasterHostTertiaire_OK = False
                            m_MasterHostSimpleBdd_Secours_OK = True
                            m_AuMoinsUnMasterHostAccessible = True
                            m_ModeHttpPortOnly = False
                        Else
                            ' The internet works but none of the four hosts passed both tests. The
                            ' flags stay in "no master, not HTTP-only", which sends the
                            ' registration logic into its offline path.
                            m_MasterHostPrimaire_OK = False
                            m_MasterHostSecondaire_OK = False
                            m_MasterHostTertiaire_OK = False
                            m_MasterHostSimpleBdd_Secours_OK = False
                            m_AuMoinsUnMasterHostAccessible = False
                            m_ModeHttpPortOnly = False
                        End If
                    Else
                        'Hop la on passe directement en mode HTTP port only
                        m_ConnectionInternet_OK = True
                        m_MasterHostPrimaire_OK = False
                        m_MasterHostSecondaire_OK = False
                        m_MasterHostTertiaire_OK = False
                        m_MasterHostSimpleBdd_Secours_OK = False
                        m_AuMoinsUnMasterHostAccessible = False
                        m_ModeHttpPortOnly = True
                    End If
                Else
                    ' The firewall check failed. Internet is still marked as working, but no
                    ' master is reachable and HTTP-only mode is not used.
                    m_ConnectionInternet_OK = True
                    m_MasterHostPrimaire_OK = False
                    m_MasterHostSecondaire_OK = False
                    m_MasterHostTertiaire_OK = False
                    m_MasterHostSimpleBdd_Secours_OK = False
                    m_AuMoinsUnMasterHostAccessible = False
                    m_ModeHttpPortOnly = False
                End If
            Else
                ' No internet connection at all: every flag is False.
                m_ConnectionInternet_OK = False
                m_MasterHostPrimaire_OK = False
                m_MasterHostSecondaire_OK = False
                m_MasterHostTertiaire_OK = False
                m_MasterHostSimpleBdd_Secours_OK = False
                m_AuMoinsUnMasterHostAccessible = False
                m_ModeHttpPortOnly = False
            End If

        Catch ex As Exception
            ' Any exception during the probes clears the master and HTTP-only flags. As in the
            ' setup method, m_ConnectionInternet_OK keeps the last value assigned before the
            ' exception.
            m_MasterHostPrimaire_OK = False
            m_MasterHostSecondaire_OK = False
            m_MasterHostTertiaire_OK = False
            m_MasterHostSimpleBdd_Secours_OK = False
            m_AuMoinsUnMasterHostAccessible = False
            m_ModeHttpPortOnly = False
        End Try
    End Sub

#Region "Gestion param d'abonnement / connexion via VPS paye"

    ''' <summary>
    ''' Checks that the VPS user key stored in the installer XML points to a VPS config owned by the
    ''' user currently loaded in m_CurrentUserRegisterTmp. Only then does it check the subscription
    ''' expiry. m_CurrentUserRegisterTmp must already be loaded, because its id is compared here.
    ''' </summary>
    Private Function GerePresenceUserVpsKeyInXmlFileAndModeConnexionVPS() As Boolean
        '---------------------------------------------------------------------------------------------
        '      On verifie si la cle d'utilisateur est bien presente dans le fichier de conf
        '---------------------------------------------------------------------------------------------
        Dim _IdUserVPS As Integer = m_svcInstaller.GetXMLInfosVPSUserKey()
        ' A key of zero or less means no VPS subscription was ever recorded, so the method returns
        ' False without any lookup.
        If _IdUserVPS > 0 Then
            ' The loaded config is kept in m_VPSConfigNewUser, so other code can read it even when
            ' the check below fails.
            Me.m_VPSConfigNewUser = m_svcInstaller.GetVPSUserConfigByIdVPS(_IdUserVPS)

            '-----------------------------------------------------------------------------------------------------------
            '      On verifie si on a bien determiné un id VPS pour le User Register
            '      et que sa valeur correspond bien a la valeur enregistree dans le fichier de conf
            '-----------------------------------------------------------------------------------------------------------
            If m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.IdVpsConfig > 0 AndAlso m_VPSConfigNewUser.IdUserLogiciel = m_CurrentUserRegisterTmp.IdUserRegister Then
                '------------------------------------------
                'Controle date expiration
                '------------------------------------------
                Dim _verifCompteOk As Boolean = ControleExpirationCompte(m_VPSConfigNewUser)
                ' The result is True only when the config exists, has a positive id, belongs to
                ' the current user and has not expired.
                Return _verifCompteOk
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True only for a config with a positive id and an expiry date that is today or later.
    ''' Times of day are ignored.
    ''' </summary>
    Private Function ControleExpirationCompte(ByVal _compte As VPSUserConfig) As Boolean
        If _compte IsNot Nothing AndAlso _compte.IdVpsConfig > 0 Then
            ' For example, an expiry date of today at 00:00 still passes, because both sides are
            ' cut to the date. A config with no expiry date always fails.
            If _compte.DateExpiration.HasValue = True AndAlso _compte.DateExpiration.Value.Date >= Date.Now.Date Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Wraps the helper's internet check so that callers in this class do not touch m_HelperVPS
    ''' directly.
    ''' </summary>
    Private Function CheckForInternetConnection() As Boolean
        Dim _cnx As Boolean = m_HelperVPS.CheckForInternetConnection()
        Return _cnx
    End Function

    ''' <summary>
    ''' Sends one ping to the given host and reports success only when the reply status is Success.
    ''' </summary>
    Private Function CheckForVpsMasterHostConnection(ByVal _MasterVpsHostUrl As String) As Boolean
        Try
            Using _MyPing As New System.Net.NetworkInformation.Ping
                ' The ping waits at most 1500 ms. A timeout returns a non-success status, while a
                ' host that cannot be resolved throws and is caught below as False.
                Dim _response As System.Net.NetworkInformation.PingReply = _MyPing.Send(_MasterVpsHostUrl, 1500)
                If _response.Status = System.Net.NetworkInformation.IPStatus.Success Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Region des messages d'informations"

    ''' <summary>
    ''' Both this method and the next one show a notice that settings changed and will only apply at
    ''' the next start. The two texts differ only by the final full stop.
    ''' </summary>
    Private Sub ShowMsgParamEffectifAuProchainDemarrge()
        MessageBox.Show("Les changements prendront effets au prochain démarrage du logiciel")
    End Sub

    Private Sub ShowMsgParamServeurTestAuProchainDemarrge()
        MessageBox.Show("Les changements prendront effets au prochain démarrage du logiciel.")
    End Sub

    ''' <summary>
    ''' Shows a notice that the internet connection is not working and must be fixed first.
    ''' </summary>
    Private Sub ShowMsgProblemeConnectionInternet()
        MessageBox.Show("La connexion Internet de votre ordinateur ne semble pas être fonctionnelle, merci de corriger le problème avant de continuer")
    End Sub

    ''' <summary>
    ''' Both this method and the next one show the same subscription-failure text.
    ''' </summary>
    Private Sub ShowMsgProblemeMajAbonnementCompte()
        MessageBox.Show("Un problème s'est produit lors de la définition de votre abonnement, le logiciel ne peut pas continuer dans ce mode de fonctionement")
    End Sub

    Private Sub ShowMsgProblemeAbonnementCompte()
        MessageBox.Show("Un problème s'est produit lors de la définition de votre abonnement, le logiciel ne peut pas continuer dans ce mode de fonctionement")
    End Sub

    ''' <summary>
    ''' Asks the user to confirm a reset. On Yes, the network mode in the installer config is set
    ''' back to PasEncoreDefini, so the installation choice is asked again at the next start.
    ''' </summary>
    Private Function DemandeAndReinitialisationFichierXml() As Boolean
        Dim _reponse As DialogResult = MessageBox.Show("Voulez-vous réinitialiser vos anciens paramètres pour changer de mode de connexion ?", "Réinitialisation paramètres", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If _reponse = Windows.Forms.DialogResult.Yes Then
            '----------------------------------------------
            'Reinit du fichier de config
            '----------------------------------------------
            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
            ' The success message is shown only after the config update call returns. If that call
            ' throws, the exception goes to the caller.
            MessageBox.Show("Le fichier de configuration a été réinitialisé avec succès. Merci de relancer le logiciel pour retenter une nouvelle installation")
            ' True tells the caller that the reset was done and that the application should be
            ' restarted.
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a notice for an unfinished connection-mode setup. It has two blank lines between
    ''' paragraphs and asks the user to restart. It only displays the notice and changes no config
    ''' itself.
    ''' </summary>
    Private Sub InformeReinitialisationFichierXml()
        Dim _msg As String = "La configuration du mode de connexion à vos données n'a pas été finalisé." & Environment.NewLine & Environment.NewLine
        _msg += "LocaPlanning a réinitialiser le fichier de configuration pour relancer une installation propre au prochain démarrage du logiciel." & Environment.NewLine & Environment.NewLine
        _msg += "Merci de relancer le logiciel."
        MessageBox.Show(_msg)
    End Sub

#End Region

#Region "Procedure de choix router mode travail / VPS MASTER / mode ONLINE DEMO / mode OFFLINE"
    ''' <summary>
    ''' Always returns True. The normal network mode has no user-key check here.
    ''' </summary>
    Private Function GereInfoUserVpsKeyInXmlFileAndModeConnexionReseauNormal() As Boolean
        Return True
    End Function

    '-----------------------------------------------------------------------------------------------------------------
    '      On verifie si la cle d'utilisateur est bien presente dans le fichier de conf
    '      On verifie si la cle est bien sauvegardee
    '      On cree une nouvelle validation en base de données et presente des info utilisateur identique au mode 
    '      VPS payé)
    '-----------------------------------------------------------------------------------------------------------------
    Private Function GereEnregistrementUtilisateur() As Boolean
        ' Reads the registered user id and the stored password from the installer XML. Together
        ' with the two connection flags, these choose between the online check, offline mode and
        ' the trial/registration path.
        Dim _TmpIdUser As Integer = m_svcInstaller.GetXMLInfosRegisterUserId()  ' ------ on verifie en premier lieu la validité de la clé de securité utilisateur
        Dim _TmpPasswordBrut As String = m_svcInstaller.GetGenericXMLChampString(GenericXmlFieldNameEnum.RegisterUserPwd.ToString)
        ' Ids of 1 or less are treated as "not registered" and go straight to the
        ' trial/registration path.
        If _TmpIdUser > 1 Then     ' ------ cle utilisateur définie
            ' The online check needs both a working internet connection and a master that passed
            ' the probe in ConfigureConnexionAuMasterVPS. That probe must therefore have run
            ' before this method.
            If m_ConnectionInternet_OK = True AndAlso m_AuMoinsUnMasterHostAccessible = True Then     '---- On teste si on peut accéder au master et le charge
                '---------------------------------------------------------------------------------------
                '      On verifie si la cle d'utilisateur est bien presente dans le fichier de conf
                '      On verifie si la cle est bien sauvegardee
                '---------------------------------------------------------------------------------------
                m_CurrentUserRegisterTmp = m_svcInstaller.GetUserRegisterInVpsByIdOrMailOrLogin(_TmpIdUser.ToString, _TmpPasswordBrut, False)
                ' The user is looked up on the master by id with the stored password. A missing
                ' user, or an id of 1 or less, sends the flow to registration as if no key were
                ' stored.
                If m_CurrentUserRegisterTmp IsNot Nothing AndAlso m_CurrentUserRegisterTmp.IdUserRegister > 1 Then
                    '-------------------------------------------------------------
                    '    Maj date dernier loggin et connexion ... 
                    '-------------------------------------------------------------
                    m_CurrentUserRegisterTmp.DateDerniereConnexion = Now
                    ' Each successful online start records the current time and raises the
                    ' connection count by one before the user record is saved.
                    m_CurrentUserRegisterTmp.NombreConnexion = m_CurrentUserRegisterTmp.NombreConnexion + 1
                    ' Missing API credentials are generated once and then saved with the user. The
                    ' password is filled by the same generator as the key.
                    If m_CurrentUserRegisterTmp.CleApi Is Nothing OrElse m_CurrentUserRegisterTmp.CleApi = "" Then
                        m_CurrentUserRegisterTmp.CleApi = m_svcInstaller.GenereNewApiKeyForUser()
                    End If
                    If m_CurrentUserRegisterTmp.PasswordApi Is Nothing OrElse m_CurrentUserRegisterTmp.PasswordApi = "" Then
                        m_CurrentUserRegisterTmp.PasswordApi = m_svcInstaller.GenereNewApiKeyForUser()
                    End If
                    ' The updated user is saved on the master first. The same values are then
                    ' copied into the local XML, so an offline start later can load them.
                    m_svcInstaller.UpdateUserRegister(m_CurrentUserRegisterTmp)
                    '-------------------------------------------------------------
                    '    Mettre a jour le Xml d'installation
                    '-------------------------------------------------------------
                    UpdateInfoUserRegisterInXml(m_CurrentUserRegisterTmp)

                    '-------------------------------------------------------------
                    '    Controle Licence et Token
                    '-------------------------------------------------------------
                    Dim _strErr As New Text.StringBuilder
                    ' The licence and token check runs only on this online path. Offline starts
                    ' return True without it.
                    Dim _licenceOk As Boolean = GereLicenceAndToken(_strErr)
                    ' When the licence is refused, the event is reported, the collected error text
                    ' is shown, and both the splash screen and this form are closed before
                    ' returning False.
                    If _licenceOk = False Then
                        CompleteShadowRapport(motifEnvoiMailEnum.TestInfosLicence_MsgInfo_LicenceInvalideOuExpiree, 0, "")
                        MessageBox.Show(_strErr.ToString)
                        frmSplashScreen.Close()
                        Me.Close()
                        Return False
                    End If

                    ' The successful connection is reported before True is returned.
                    CompleteShadowRapport(motifEnvoiMailEnum.TestInfosLicence_MsgInfo_ConnexionReussie, 0, "")
                    Return True
                Else    '--- cas d'un controle avec resultat nothing ... ! -----
                    '-----------------------------------------------------
                    '      GESTION ENREGISTREMENT - TRIAL
                    'On presente le compte a creer ne connexion
                    '-----------------------------------------------------
                    Return GereTrialAndRegister()
                End If
            ElseIf m_ConnectionInternet_OK = True Then
                '-------------------------------------------- Resultat connection internet = true MAIS master non accessible
                m_CurrentUserRegisterTmp = m_svcInstaller.GetXMLInfosRegisterUserForOffline()
                ' The internet works but no master is reachable, so the last user saved in the
                ' local XML is loaded and marked offline. The flag is set only when that read
                ' returns a user.
                If m_CurrentUserRegisterTmp IsNot Nothing Then m_CurrentUserRegisterTmp.EstEnModeOffline = True
                CompleteShadowRapport(motifEnvoiMailEnum.TestInfosLicence_MsgInfo_ImpossibleConnexionMasterServeur, 0, "")
                ' Ici mode connection interrompue donc on utilise le fichier xml pour charger les infos uniquement
                'Mode Offline
                '-------------------------------------------------------
                '      GESTION CONNEXION OFFLINE
                'On charge le dernier enregistrement utilisateur connu
                '-------------------------------------------------------
                Return True
            Else    '----- Connexion internet non accessible
                ' With no internet at all, the same local XML record is loaded and marked offline.
                ' Unlike the branch above, nothing is reported.
                m_CurrentUserRegisterTmp = m_svcInstaller.GetXMLInfosRegisterUserForOffline()
                If m_CurrentUserRegisterTmp IsNot Nothing Then m_CurrentUserRegisterTmp.EstEnModeOffline = True
                '-------------------------------------------------------
                '      GESTION CONNEXION OFFLINE
                'On charge le dernier enregistrement utilisateur connu
                '-------------------------------------------------------
                Return True
            End If
        Else
            '-----------------------------------------------------
            '      GESTION ENREGISTREMENT - TRIAL
            'On presente le compte a creer ne connexion
            '-----------------------------------------------------
            Return GereTrialAndRegister()
        End If
    End Function

    ''' <summary>
    ''' Writes the user's details into the installer XML only when the user exists and has a
    ''' positive id. Otherwise the call does nothing.
    ''' </summary>
    Private Sub UpdateInfoUserRegisterInXml(ByVal _CurrentUserRegister As UserRegister)
        If _CurrentUserRegister IsNot Nothing AndAlso _CurrentUserRegister.IdUserRegister > 0 Then     ' ------ cle utilisateur definie et connexion ok
            m_svcInstaller.UpdateXMLInfosRegisterUser(_CurrentUserRegister)
        End If
    End Sub


#End Region

#End Region

#End Region

#Region "Cas d'une connexion internet KO"

    '----------------------------------------------------------------------------------------------------------------
    '      La connexion internet ne fonctionne pas du tout
    '      on laisse quand meme une essai d'enregistrement
    '----------------------------------------------------------------------------------------------------------------
    Private Function GereTrialAndRegister() As Boolean
        ' The warning is only informative. The registration dialog below is still shown without
        ' internet, and the control is told through AuMoinsUnMasterHostAccessible whether a master
        ' can be reached.
        If m_ConnectionInternet_OK = False Then MessageBox.Show("Attention, votre connection Internet ne semble pas être fonctionnelle, vous ne pourrez donc pas vous enregistrer.", "Pas de connection Internet", MessageBoxButtons.OK)

        Dim _resultat As Boolean
        ' The registration control is hosted in a generic container form. After the dialog closes,
        ' the registered user is read back from the control.
        Dim _CtrlInscriptionUser As New CtrlIdentificationRegisterUser()
        _CtrlInscriptionUser.AuMoinsUnMasterHostAccessible = m_AuMoinsUnMasterHostAccessible
        Dim _FrmEnregistrementUser As New FrmContainer(_CtrlInscriptionUser)
        ' Registration counts only when the dialog returns OK and the control holds a user with an
        ' id greater than 1. Every other outcome, including cancel, uses up one trial start
        ' through DecompteTrial.
        If _FrmEnregistrementUser.ShowDialog = DialogResult.OK Then
            If _CtrlInscriptionUser.CurrentUserRegister IsNot Nothing AndAlso _CtrlInscriptionUser.CurrentUserRegister.IdUserRegister > 1 Then
                '---------------
                Me.m_CurrentUserRegisterTmp = _CtrlInscriptionUser.CurrentUserRegister
                ' The newly registered user becomes the current user, and its details are stored
                ' in the local XML so later starts find the id.
                UpdateInfoUserRegisterInXml(Me.m_CurrentUserRegisterTmp)
                '-----------------------------------------------------
                '      GESTION ENREGISTREMENT REUSSI
                '-----------------------------------------------------
                CompleteShadowRapport(motifEnvoiMailEnum.InscriptionBlocLogiciel_Valide, 0, "")
                _resultat = True
            Else    '--- cas d'un controle avec resultat nothing ... ! -----
                '-----------------------------------------------------
                '      GESTION ENREGISTREMENT - TRIAL
                'On presente le compte a creer ne connexion
                '-----------------------------------------------------
                _resultat = DecompteTrial()
            End If
        Else
            'Fermeture par quiitter - Annuler - ...
            'fermeture de l'application
            '-----------------------------------------------------
            '      GESTION ENREGISTREMENT - TRIAL
            'On presente le compte a creer en connexion
            '-----------------------------------------------------
            _resultat = DecompteTrial()
        End If
        ' A False result closes this form. So once the trials run out, or registration otherwise
        ' fails, the application ends here.
        If _resultat = False Then Me.Close()
        Return _resultat
    End Function

    ''' <summary>
    ''' Counts down the starts allowed without registration. The limit is ten, and the number
    ''' already used is kept in the installer XML. Each call that is still under the limit adds one
    ''' to that counter.
    ''' </summary>
    Private Function DecompteTrial() As Boolean
        Dim _msg As String = ""

        '-- La programmation des numero de version ne s'incremente PAS correctement donc prevoir une gestion alternative
        'Gestion nbVersionMaxAvantEnregistrement
        Dim nbTotalAvantVerrou As Integer = 10


        ' The stored counter is the number of trial starts already used before this one.
        Dim nbDejaAlloueAvantVerrou As Integer = m_svcInstaller.GetXMLInfosRegisterUserNbTrial
        ' For example, with 0 already used the message says 9 are left and the counter becomes 1.
        ' With 9 used, the remaining count (10 - 10) is 0, so the "last attempt" message is shown
        ' and the counter becomes 10.
        If nbDejaAlloueAvantVerrou >= 0 AndAlso nbDejaAlloueAvantVerrou < nbTotalAvantVerrou Then
            If (nbTotalAvantVerrou - (nbDejaAlloueAvantVerrou + 1)) = 0 Then
                _msg = "Attention c'est le dernier essai possible avant de devoir vous inscrire"
            Else
                _msg = "Attention il ne vous reste plus que " & (nbTotalAvantVerrou - (nbDejaAlloueAvantVerrou + 1)) & " essai avant de devoir vous inscrire"
            End If
            ' The counter is written before the message is shown, so closing the message box
            ' cannot avoid the count.
            m_svcInstaller.UpdateXMLInfosRegisterUserNbTrial(nbDejaAlloueAvantVerrou + 1)
            MessageBox.Show(_msg, "Nombre d'essai maximum sans enregistrement", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CompleteShadowRapport(motifEnvoiMailEnum.ConnexionOffline_UtilisationReussie, (nbTotalAvantVerrou - (nbDejaAlloueAvantVerrou + 1)), "")
            Return True
        Else
            ' This branch covers a counter of 10 or more, and also a negative stored value. It
            ' reports the remaining count computed the same way (for example -1 when 10 are
            ' already used) and returns False, which makes GereTrialAndRegister close the form.
            _msg = "Vous avez atteint le nombre maximum d'utilisation sans inscription " & Environment.NewLine _
            & Environment.NewLine & "Merci de procéder à votre enregistrement si vous souhaitez poursuivre l'utilisation de LocaPlanning"
            MessageBox.Show(_msg, "Nombre d'essai maximum sans enregistrement Atteint", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CompleteShadowRapport(motifEnvoiMailEnum.ConnexionOffline_UtilisationReussie, (nbTotalAvantVerrou - (nbDejaAlloueAvantVerrou + 1)), "")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Gives back one trial start by lowering the stored counter by one. It returns True even when
    ''' the counter was already 0 and nothing changed. An exception while reading or writing returns
    ''' False.
    ''' </summary>
    Private Function AjouteTrial() As Boolean
        Try
            Dim nbTrial As Integer = m_svcInstaller.GetXMLInfosRegisterUserNbTrial
            If nbTrial >= 1 Then
                m_svcInstaller.UpdateXMLInfosRegisterUserNbTrial(nbTrial - 1)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region


#Region "Licence - Token - Gestion Id local xml  - Gestion cas de licence multi postes"
    ''' <summary>
    ''' Makes sure the local XML holds a token GUID for the current Windows session. The GUID is
    ''' replaced when it is missing, empty or "XXX", or when it was saved under a different user
    ''' name; names are compared ignoring case.
    ''' </summary>
    Private Sub GereCreationXmlGuid()
        Dim _guidInfo As GuidInfoXml = m_svcInstaller.GetXMLGuidInfos()
        ' GereLicenceAndToken rejects exactly these same conditions, so this method has to run
        ' before the licence check for a licensed user to get through.
        If _guidInfo Is Nothing OrElse _guidInfo.GuidUserToken = "" OrElse _guidInfo.GuidUserToken = "XXX" OrElse _guidInfo.UserSessionName.ToUpper <> Environment.UserName.ToUpper Then
            Dim _guidLocal As String = Guid.NewGuid.ToString
            Dim _guidInfoXml As New GuidInfoXml()
            _guidInfoXml.GuidUserToken = _guidLocal
            ' The session name is saved with the new GUID, so a different Windows user on the same
            ' machine gets their own GUID and therefore takes a separate licence seat.
            _guidInfoXml.UserSessionName = Environment.UserName()
            m_svcInstaller.UpdateXMLGuidInfos(_guidInfoXml)
        End If
    End Sub

    ''' <summary>
    ''' The licence toolbar button is shown only to users without pro authorisation, so licensed
    ''' users never see it.
    ''' </summary>
    Private Sub GereIconeLicence()
        '--------------------------------------------
        'GESTION ICONE BOUTON LICENCE
        '--------------------------------------------
        If m_svcInstaller.GetAutaurisationPro(m_CurrentUserRegisterTmp) = True Then
            Me.ToolStripButtonLicence.Visible = False
        Else
            Me.ToolStripButtonLicence.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the user's licence only when the lookup by registered user id finds exactly one.
    ''' Zero results, several results or any exception all give Nothing.
    ''' </summary>
    Private Function ChercheLicenceUserRegister() As UserLicence
        Try
            Dim _filter As New UserLicenceFiltre()
            _filter.IdUserRegister = m_CurrentUserRegisterTmp.IdUserRegister
            Dim _ListeLicence As UserLicenceList = m_svcInstaller.GetUserLicenceList(_filter)
            Dim myUser As UserLicence = Nothing
            If _ListeLicence IsNot Nothing AndAlso _ListeLicence.Count = 1 Then
                myUser = _ListeLicence(0)
            End If
            Return myUser
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the user has no licence number, and also when the licence is valid and
    ''' this machine/session token is found or can be added. Error text for the user is added to
    ''' _strErr only for the GUID, seat-limit and expired-licence cases. Any exception returns False
    ''' with no text added.
    ''' </summary>
    Private Function GereLicenceAndToken(ByRef _strErr As Text.StringBuilder) As Boolean
        Try
            '-------------------------------------------------------------
            '    On verifie qu'un numero de licence soit renseigné 
            '-------------------------------------------------------------
            If m_CurrentUserRegisterTmp.Licence IsNot Nothing AndAlso m_CurrentUserRegisterTmp.Licence.NumLicence <> "" Then
                '-------------------------------------------------------------
                '    On verifie si la licence est toujours est cours de validité
                '-------------------------------------------------------------
                If m_svcInstaller.GetAutaurisationPro(m_CurrentUserRegisterTmp) = True Then
                    '------------------------------------
                    '   Gestion des GUID utilisateurs
                    '------------------------------------
                    Dim _guidInfo As GuidInfoXml = m_svcInstaller.GetXMLGuidInfos()
                    ' A GUID that is missing or a placeholder, or that belongs to another Windows
                    ' user, blocks the licence, because seats are counted per GUID and session
                    ' name.
                    If _guidInfo Is Nothing OrElse _guidInfo.GuidUserToken = "XXX" OrElse _guidInfo.GuidUserToken = "" OrElse _guidInfo.UserSessionName.ToUpper <> Environment.UserName.ToUpper Then
                        _strErr.AppendLine("Erreur : identifiant guid impossible à évaluer, merci de contacter l'assistance")
                        Return False
                    End If

                    '------------------------------------
                    '   Gestion des UserLincenseToken
                    '------------------------------------
                    Dim _tokenOk As Boolean = False
                    Dim _ListeToken As UserLicenceTokenList
                    Dim _filterToken As New UserLicenceTokenFiltre()
                    _filterToken.IdUserRegister = m_CurrentUserRegisterTmp.IdUserRegister
                    _ListeToken = m_svcInstaller.GetUserLicenceTokenList(_filterToken)
                    ' The user's existing tokens are loaded by registered user id. One token
                    ' stands for one seat on the licence.
                    If _ListeToken IsNot Nothing AndAlso _ListeToken.Count > 0 Then
                        '-- Des tokens sont disponibles pour cette licence User -- on verifie s'il concerne ce guid et cette session
                        '--------------------------------------------------------------------------
                        'Si oui : on met a jour le last login de ce token et le tour est joué
                        '--------------------------------------------------------------------------
                        For Each _token As UserLicenceToken In _ListeToken
                            ' A token matches when both its GUID and its session name equal the
                            ' local ones. Every matching token has its last-login date updated,
                            ' because the loop does not stop at the first match.
                            If _token.GuidToken = _guidInfo.GuidUserToken AndAlso _token.UserSessionName = _guidInfo.UserSessionName Then
                                _tokenOk = True

                                '-------------------------------------------
                                'Maj info denière connexion
                                '-------------------------------------------
                                _token.DateDerniereConnexion = Date.Now
                                m_svcInstaller.UpdateUserLicenceToken(_token)
                            End If
                        Next
                        ' A matching token means this seat is already counted. For example, with
                        ' NbUserMax = 3 and three tokens that do not match, the seat limit is
                        ' reached. With two such tokens, a third token is inserted below.
                        If _tokenOk = True Then Return True

                        ' Token non présent donc c'est une nouvelle tentativce de connexion / ou la création d'un nouveau guid de session user
                        '--------------------------------------------------------------------------------
                        'Si non, on vérifie le nombre de token disponible :
                        '--------------------------------------------------------------------------------
                        '  a) Si nbToken >= max, envoi message au client pour signifié que le max est atteind
                        If _ListeToken.Count >= m_CurrentUserRegisterTmp.Licence.NbUserMax Then
                            _strErr.AppendLine("Vous avez atteint le nombre maximum d'utilisateur autorisé par la licence")
                            Return False
                        Else
                            '  b) Si nbToken < nb max --- Creation ajoute d'un token user sur la licence
                            Dim _newToken As New UserLicenceToken()
                            ' A new token has no id yet and no expiry date. Its creation and
                            ' last-login times are both set to now.
                            _newToken.Id = Nothing
                            _newToken.IdUserRegister = m_CurrentUserRegisterTmp.IdUserRegister
                            _newToken.GuidToken = _guidInfo.GuidUserToken
                            _newToken.UserSessionName = _guidInfo.UserSessionName
                            _newToken.DateCreationToken = Date.Now
                            _newToken.DateDerniereConnexion = Date.Now
                            _newToken.DateExpirationToken = Nothing
                            m_svcInstaller.InsertUserLicenceToken(_newToken)
                            Return True
                        End If
                    Else    ' aucun token disponible pour cette licence User --- creation ajoute d'un token user sur la licence
                        ' The first seat on a licence is created the same way as any later one. No
                        ' seat-limit check is needed, because no tokens exist yet.
                        Dim _newToken As New UserLicenceToken()
                        _newToken.Id = Nothing
                        _newToken.IdUserRegister = m_CurrentUserRegisterTmp.IdUserRegister
                        _newToken.GuidToken = _guidInfo.GuidUserToken
                        _newToken.UserSessionName = _guidInfo.UserSessionName
                        _newToken.DateCreationToken = Date.Now
                        _newToken.DateDerniereConnexion = Date.Now
                        _newToken.DateExpirationToken = Nothing
                        m_svcInstaller.InsertUserLicenceToken(_newToken)
                        Return True
                    End If
                Else
                    ' The licence number exists but authorisation is refused. The user gets the
                    ' renewal text and a mail is sent with the user id.
                    _strErr.AppendLine("Licence invalide ou expirée, merci de renouveler votre licence")
                    EnvoiShadowMail("Blocage logiciel - licence expirée ou invalide - user : " & m_CurrentUserRegisterTmp.IdUserRegister)
                    Return False
                End If
            Else
                ' Users without a licence number skip the GUID and token checks completely.
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When automatic extension is turned on, this calls ProlongeLocationNonCloturee at most once
    ''' per calendar day, based on the last extension date stored in installer parameter 1.
    ''' </summary>
    Private Sub GereProlongationAutoLocation()
        Try
            If m_AppContext.UseProlongationAutoLoc = True Then
                Dim _installerParam As InstallerParam = m_svcInstaller.GetInstallerParam(1)
                ' A stored date of Date.MinValue never triggers an extension, so the date must
                ' have been set somewhere else first.
                If _installerParam.DateDerniereProlongationLoc <> Date.MinValue Then
                    ' Only the dates are compared. A second start on the same day finds today's
                    ' date and does nothing.
                    If _installerParam.DateDerniereProlongationLoc.Date < Date.Now.Date Then
                        Dim _svcEvenement As New EvenementHelper
                        _svcEvenement.AppContext = m_AppContext
                        ' The previous extension date is passed to the helper before it is
                        ' overwritten, so the helper knows when the last extension happened.
                        _svcEvenement.ProlongeLocationNonCloturee(_installerParam.DateDerniereProlongationLoc)

                        ' The new date is saved only after the extension call returns. If that
                        ' call throws, the stored date stays the same and the extension is tried
                        ' again at the next start.
                        _installerParam.DateDerniereProlongationLoc = Date.Now
                        m_svcInstaller.UpdateInstallerParam(_installerParam)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure is ignored, and startup continues without an extension.
            Return
        End Try
    End Sub

#End Region

#Region "Definition du mode d'affichage du calendrier"
    ''' <summary>
    ''' Uses the default planning view from the application context when that context exists and
    ''' holds a positive value. Otherwise the view falls back to MensuelMulti.
    ''' </summary>
    Private Sub GereModeAffichagePlanning()
        If m_AppContext IsNot Nothing AndAlso m_AppContext.ModeAffichagePlanningParDefaut > 0 Then
            m_ModeAffichageCalendrier = m_AppContext.ModeAffichagePlanningParDefaut
        Else
            m_ModeAffichageCalendrier = ModeAffichagePlanningEnum.MensuelMulti
        End If
    End Sub

#End Region


End Class
