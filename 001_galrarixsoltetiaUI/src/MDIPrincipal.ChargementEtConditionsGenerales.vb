Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.CoreStd
Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the start-up of the main MDI window and several of its menu actions. On load it shows
    ''' the splash screen and reads the published version from the master database. It then either
    ''' hands a downloaded update to a batch script and closes, or carries on through licence,
    ''' context and planning setup and opens the first planning child, with or without a login
    ''' dialog. Version numbers are compared part by part, from a dotted string against the running
    ''' assembly's version. Terms-of-use acceptance is stored per full version through
    ''' m_svcInstaller, and menu handlers check the CanShowEvt right before opening event grids.
    ''' </summary>
    Friend WithEvents TimerForRefresh As System.Windows.Forms.Timer

#Region "Chargement Logiciel"

    ' Used to track the next form's number.
    Private m_ChildFormNumber As Integer
#End Region

#Region "GereAffichageFrmContainerPrincipal()"

    ' Creates a Form2 Window and makes it child of the MDI parent.
    Private Sub GereAffichageFrmContainerPrincipal()

        ' The child is built with the current calendar display mode and attached to this form, so
        ' it opens inside the MDI client area rather than as a separate top-level window.
        Dim currentFrm As New FrmContainerPrincipal2(Me.m_ModeAffichageCalendrier)
        currentFrm.MdiParent = Me

        ' Number each new child and show this number in the window caption.
        m_ChildFormNumber = m_ChildFormNumber + 1
        ' The caption is built in pieces and closed with " ]" below. For example, with a user id
        ' of 12 and offline mode on, the second child reads "Planning N° 2 [<server label> - N°
        ' utilisateur : 12 ] - [ MODE HORS LIGNE ] ".
        currentFrm.Text = "Planning N° " & CStr(m_ChildFormNumber) & " [" & Me.m_LibelleCurrentServeurBdd

        ' The user id is added only when a registered user exists with a positive id, so an
        ' unregistered or zero-id context shows just the server label.
        If Me.m_AppContext.CurrentUserRegister IsNot Nothing AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
            currentFrm.Text += " - N° utilisateur : " & CStr(Me.m_AppContext.CurrentUserRegister.IdUserRegister)
        End If

        currentFrm.Text += " ]"

        ' The offline marker sits outside the closing bracket and needs the same user checks as
        ' above, so it never shows without a valid user id.
        If Me.m_AppContext.CurrentUserRegister IsNot Nothing AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 0 AndAlso Me.m_AppContext.CurrentUserRegister.EstEnModeOffline Then
            currentFrm.Text += " - [ MODE HORS LIGNE ] "
        End If

        ' Renames the generic-item menu entry from the context's setting; an empty name leaves the
        ' menu text from the designer.
        If Me.m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso Me.m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
            Me.GenericItemToolStripMenuItem.Text = Me.m_AppContext.GenericItemLibelleParam.NomGenericItem
        End If

        ' The parent and the child are both maximized, so the planning fills the whole MDI area.
        Me.WindowState = FormWindowState.Maximized
        currentFrm.WindowState = FormWindowState.Maximized
        '-----------------------------------------------------------------
        currentFrm.AppContext = Me.AppContext
        '----------------- Permet d'alimenter en données de démarrage
        currentFrm.PerformLoad()
        '-----------------------------------------------------------------
        Me.TimerForRefresh.Start()
        '---------------- Attention avant Frm MADI OK
        currentFrm.Show()

    End Sub

    ''' <summary>
    ''' Same child-window setup as GereAffichageFrmContainerPrincipal, but it runs only after a
    ''' modal login succeeds. Any other dialog result shows a refusal message and closes the main
    ''' form.
    ''' </summary>
    Private Sub GereAffichageFrmContainerPrincipalAvecAuthentificationUser()

        Dim ctrlLoginUser As New CtrlLoginUtilisateur
        ' The login control gets the shared context before it is shown, so it works against the
        ' same settings the planning will use.
        ctrlLoginUser.AppContext = m_AppContext

        Dim container As New FrmContainer(ctrlLoginUser)

        If container.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim currentFrm As New FrmContainerPrincipal2(Me.m_ModeAffichageCalendrier)
            currentFrm.MdiParent = Me

            ' Number each new child and show this number in the window caption.
            m_ChildFormNumber = m_ChildFormNumber + 1
            currentFrm.Text = "Planning N° " & CStr(m_ChildFormNumber) & " [" & Me.m_LibelleCurrentServeurBdd

            If Me.m_AppContext.CurrentUserRegister IsNot Nothing AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 0 Then
                currentFrm.Text += " - N° utilisateur : " & CStr(Me.m_AppContext.CurrentUserRegister.IdUserRegister)
            End If

            currentFrm.Text += " ]"

            If Me.m_AppContext.CurrentUserRegister IsNot Nothing AndAlso Me.m_AppContext.CurrentUserRegister.IdUserRegister > 0 AndAlso Me.m_AppContext.CurrentUserRegister.EstEnModeOffline Then
                currentFrm.Text += " - [ MODE HORS LIGNE ] "
            End If

            If Me.m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso Me.m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                Me.GenericItemToolStripMenuItem.Text = Me.m_AppContext.GenericItemLibelleParam.NomGenericItem
            End If

            Me.WindowState = FormWindowState.Maximized
            currentFrm.WindowState = FormWindowState.Maximized
            '-----------------------------------------------------------------
            currentFrm.AppContext = Me.AppContext
            '----------------- Permet d'alimenter en données de démarrage
            currentFrm.PerformLoad()
            '-----------------------------------------------------------------
            Me.TimerForRefresh.Start()
            '---------------- Attention avant Frm MADI OK
            currentFrm.Show()
        Else
            ' Reached on any result other than OK, including the user closing the login window, so
            ' cancelling login ends the application window.
            MessageBox.Show("Vous n'êtes pas autorisé à accéder à ce logiciel." + System.Environment.NewLine + System.Environment.NewLine + "Si vous avez perdu vos identifiants merci de contacter votre administrateur système ou votre prestataire informatique.")
            Me.Close()
        End If


    End Sub

#End Region

    Public Sub GereAffichageTableauDeBord()

    End Sub

#Region "CG"

    ''' <summary>
    ''' Picks which terms-of-use path to run. With no local user config file, or one lacking a "Cg"
    ''' node, the user is treated as launching for the first time; otherwise acceptance for the
    ''' running version is checked.
    ''' </summary>
    Private Function GereConditionsGenerales() As Boolean

        Dim pathFileLocalConfig As String
        ' The config file lives in a fixed sub-folder of the user's LocalApplicationData, so the
        ' check is per Windows user, not per machine.
        pathFileLocalConfig = System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\"), "LocaPlanning.User.Config.xml")

        If Not File.Exists(pathFileLocalConfig) OrElse Not CheckPresenceNode(pathFileLocalConfig, "Cg") Then
            Return Me.AfficheConditionsGeneralesPremierLancement()
        Else
            Return Me.GereAcceptConditionGeneral()
        End If
    End Function

    ' The terms of use are WPF: in a method of their own so that the start runs where WPF is missing (Mono).
    Private Function AfficheConditionsGeneralesPremierLancement() As Boolean

            Dim ctrlCGWpf As New CtrlWpfConditionUtilisation
            Dim wpfFrm As New WpfContainer(ctrlCGWpf)
            '---------------------

            ctrlCGWpf.ShowCondition()
            ' Acceptance is only flagged as pending here, not written. GereAcceptConditionGeneral
            ' writes it later when it sees m_conditionGeneraleAccepteeEnAttente set.
            If wpfFrm.ShowDialog() Then
                ' This flag links the first-launch dialog to GereAcceptConditionGeneral, which
                ' records acceptance for the current version without asking again.
                Me.m_conditionGeneraleAccepteeEnAttente = True
                Return True
            Else
                Return False
            End If
    End Function

    ''' <summary>
    ''' Returns True when the terms are accepted for the running version, either through the pending
    ''' first-launch flag, a stored acceptance, or the dialog shown now.
    ''' </summary>
    Private Function GereAcceptConditionGeneral() As Boolean

        Dim _verison As String = My.Application.Info.Version.Major.ToString() + "_" + My.Application.Info.Version.Minor.ToString() + "_" + My.Application.Info.Version.Build.ToString() + "_" + My.Application.Info.Version.Revision.ToString()

        If Me.m_conditionGeneraleAccepteeEnAttente Then
            Me.UpdateXmlAcceptationCG(_verison)
            Return True

        End If

        ' When no acceptance is stored for this key the dialog is shown, and its result becomes
        ' the method's result.
        If Not Me.CheckAccepationCG(_verison) Then
            Return Me.AfficheConditionsGenerales(_verison)
        End If

        Return True
    End Function

    ' The terms of use are WPF: in a method of their own so that the start runs where WPF is missing (Mono).
    Private Function AfficheConditionsGenerales(ByVal _verison As String) As Boolean
            Dim ctrlCGWpf As New CtrlWpfConditionUtilisation
            Dim frm As New FrmContainerWpf(ctrlCGWpf, False)
            '---------------------
            ctrlCGWpf.Width = 700
            ' Setting MinimumSize and MaximumSize to the same 950 by 600 as the window itself
            ' keeps the user from resizing it, so the 700 by 370 control keeps its layout.
            ctrlCGWpf.Height = 370
            frm.Height = 600
            frm.Width = 950
            frm.MinimumSize = New System.Drawing.Size(950, 600)
            frm.MaximumSize = New System.Drawing.Size(950, 600)
            ctrlCGWpf.ShowCondition()
            ' Only OK records acceptance; any other result returns False, which means the terms
            ' were refused.
            If frm.ShowDialog() = DialogResult.OK Then
                Me.UpdateXmlAcceptationCG(_verison)
            Else
                Return False
            End If

        Return True
    End Function

    ''' <summary>
    ''' Both wrappers pass the underscore version key straight to m_svcInstaller, which holds the
    ''' stored acceptance.
    ''' </summary>
    Private Function CheckAccepationCG(ByVal _numVersion As String) As Boolean
        Return Me.m_svcInstaller.CheckXmlAcceptationCG(_numVersion)
    End Function

    Private Function UpdateXmlAcceptationCG(ByVal _numVersion As String) As Boolean
        Return Me.m_svcInstaller.UpdateXmlAcceptationCG(_numVersion)
    End Function

    ''' <summary>
    ''' Reads the stored show-at-start preference that AfficheTableauDeBord writes when its window
    ''' is closed.
    ''' </summary>
    Private Function CheckIfShowTableauBoradInStart() As Boolean
        Return Me.m_svcInstaller.CheckXmlIfShowTableauBordInStart()
    End Function

    Private Sub AfficheTableauDeBord()
        Dim ctrlTableauBord As New CtrlTableauBordWpf
        ctrlTableauBord.AppContext = Me.AppContext
        ' AfficherAuDemarrage is set to True before loading. After the dialog it is read back as
        ' the user's choice.
        ctrlTableauBord.AfficherAuDemarrage = True
        ctrlTableauBord.PerformLoad()

        ' The control is filled and shown before its host window is built, and the host is fixed
        ' at 1000 by 700 through equal minimum and maximum sizes.
        ctrlTableauBord.ShowTableauDeBord()

        Dim frm As New FrmContainerWpf(ctrlTableauBord, False)

        frm.StartPosition = FormStartPosition.CenterParent
        ctrlTableauBord.Width = 850
        ctrlTableauBord.Height = 500
        frm.Height = 700
        frm.Width = 1000
        frm.MinimumSize = New System.Drawing.Size(1000, 700)
        frm.MaximumSize = New System.Drawing.Size(1000, 700)

        ' Only a Cancel result saves the dashboard and the show-at-start preference. Any other
        ' result leaves both as they were.
        If frm.ShowDialog() = DialogResult.Cancel Then

            ctrlTableauBord.UpdateTableauDeBord()

            Me.m_svcInstaller.UpdateXmlShowTableauBordInStart(ctrlTableauBord.AfficherAuDemarrage)
        End If


    End Sub
#End Region

#Region "Gestion Chargement LogiCiel: Updates et affichage Conditions Généréales"
    ''' <summary>
    ''' Hidden from debugger variable windows, so the context has to be inspected through the
    ''' AppContext property or an explicit watch.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Holds the user whose licence is copied onto the freshly loaded context when running against
    ''' a test server.
    ''' </summary>
    Private m_CurrentUserRegisterTmp As UserRegister

    ''' <summary>
    ''' Set by GereVersionLogicielNonClickOnce when the user declines an update that the minimum
    ''' allowed version makes mandatory. Load reads it to stop start-up after closing the splash.
    ''' </summary>
    Private m_MajObligatoireRefusee As Boolean


    ''' <summary>
    ''' Start-up sequence. Each step below depends on the ones before it: culture and interface,
    ''' master connection, files, version check, then either the update hand-off or the normal load.
    ''' Any exception ends in a single message box that includes the accumulated report.
    ''' </summary>
    Private Sub MDIPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

#Region "PARAM"

        Try
            ''-----------------------------------------------------
            GereParametreCultureInfo()

            frmSplashScreen.Show()
            Me.InitialiseInterface()
            ' The master connection has to be set before the version parameter is read from the
            ' master database on the next lines.
            Me.DefinitMasterConnectionStringVPS()
            ''On recupère le cookie XML de la connexion dévelopeur
            ''au cas ou une poiginée de script aurait besoin de se connecter
            Me.GereFichierACopierInRepLocaPlanning(True)

            Dim currentParamVersionInMasterBdd As VersionLogiciel
            ' The version record read here feeds both the non-ClickOnce update decision and the
            ' version comparisons below.
            currentParamVersionInMasterBdd = Me.m_svcVersionLogiciel.GetParamVersionLogicielInMaster(2, "")

            '' 2 Si MaJ logiciel non clickOnce et on télécharge le fichier 
            '' 2a Update via téléchargement et launch
            '' 2b lancement logiciel normal
            If Me.GereVersionLogicielNonClickOnce(currentParamVersionInMasterBdd) AndAlso CheckForInternetConnection() Then
                Me.Download_Maj_LogicielAsync(currentParamVersionInMasterBdd)
                frmSplashScreen.Close()
                ' Success is judged only by the presence of the file at
                ' m_TmpLocalPathWhereMAJLogicielIsDownloaded when this line runs.
                If File.Exists(Me.m_TmpLocalPathWhereMAJLogicielIsDownloaded) Then

                    Dim dossierChemin As String = System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\")
                    Dim nomFichier As String = System.IO.Path.GetFileName(Me.m_TmpLocalPathWhereMAJLogicielIsDownloaded)
                    ' The hand-off script is expected in the same per-user application folder as
                    ' the config file; without it an error is shown and nothing is launched.
                    Dim batFilename As String = System.IO.Path.Combine(dossierChemin, "updater.bat")

                    If File.Exists(batFilename) Then
                        Dim procInfo As New ProcessStartInfo()
                        procInfo.FileName = batFilename
                        ' The path is wrapped in double quotes so that a path with spaces reaches
                        ' the batch file as a single argument.
                        procInfo.Arguments = """" & Me.m_TmpLocalPathWhereMAJLogicielIsDownloaded & """"

                        ' The script runs without a console window, so the user sees nothing
                        ' between this window closing and the update.
                        procInfo.CreateNoWindow = True
                        procInfo.WindowStyle = ProcessWindowStyle.Hidden

                        Dim proc As New Process
                        proc.StartInfo = procInfo
                        proc.Start()

                    Else
                        MessageBox.Show("Erreur impossible de trouver le fichier batchde mise à jour, merci de contacter l'assistance ", "Erreur fichier manquant", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Else
                    MessageBox.Show("Erreur téléchargement nouvelle version, merci de contacter l'assistance ou de réessayer ultérieurement", "Erreur téléchargement nouvelle version", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


                ' The main form closes on every update path, whether the script started, was
                ' missing or the download failed.
                Me.Close()
            ElseIf Me.m_MajObligatoireRefusee Then
                frmSplashScreen.Close()
            Else
                'Mais si c'est un lancement "normal" on regarde si MaJ clickOnce ?? dispo
                If Me.GereUpdateSoftware() Then

                    Me.GereIconeLicence()
                    '' On a pas eu à faire de Mise à joueur Clickonce
                    '' Et on continue le chargement

                    Me.m_AppContext = Me.m_helperAppContext.GetAppContext(0)

                    ' On a test server the licence of the newly loaded user is replaced by the one
                    ' kept in m_CurrentUserRegisterTmp. This only happens when the new context has
                    ' a user.
                    If Me.m_EstSurServeurDeTest AndAlso Me.m_AppContext.CurrentUserRegister IsNot Nothing Then
                        Me.m_AppContext.CurrentUserRegister.Licence = Me.m_CurrentUserRegisterTmp.Licence
                    End If

                    '--------------------------------------------------------------------
                    Me.GereProlongationAutoLocation()
                    Me.GereModeAffichagePlanning()
                    Me.GerePluginsMenu()

                    Me.AppliquePatchCorrectif()

                    ' GererUtilisateur picks between the login-gated child window and the direct
                    ' one.
                    If Me.m_AppContext.GererUtilisateur Then
                        Me.GereAffichageFrmContainerPrincipalAvecAuthentificationUser()
                    Else
                        Me.GereAffichageFrmContainerPrincipal()
                    End If

                    frmSplashScreen.Close()

                    Me.GereAffichageTableauDeBord()

                    ' This flag is set only after the child window and dashboard steps return,
                    ' marking the full load as finished.
                    Me.m_logicielTotalementCharger = True
                    ' The report is HTML, so line breaks are added as br tags before it is sent by
                    ' mail.
                    Me.m_ShawdowRapport += "<br/><br /> ---------- Phase démarrage logiciel terminée avec succès ----------<br/><br /> "
                    Me.EnvoiShadowMail(Me.m_ShawdowRapport)
                Else
                    Me.m_ShawdowRapport += "<br/><br /> ------- Echec démarrage logiciel----------<br/><br /> "
                    Me.EnvoiShadowMail(Me.m_ShawdowRapport)
                    frmSplashScreen.Close()

                    Me.GereErreurChargement()
                End If
                '-----------------------------------------------------

            End If

            Return

        Catch ex As Exception
            ' strRapport is appended so the message shows how far start-up got before the
            ' exception.
            MessageBox.Show("Erreur Loading MDI " & ex.Message & System.Environment.NewLine & "Rapport : " & System.Environment.NewLine & strRapport.ToString)

        End Try

#End Region

    End Sub

    ''' <summary>
    ''' Returns True only when a newer file is reachable, the user agrees to update and
    ''' CheckIfMajNonVerrouilleeForCurrentUser allows it. Any exception is shown and gives False, so
    ''' start-up goes on without updating.
    ''' </summary>
    Private Function GereVersionLogicielNonClickOnce(ByVal currentParamVersionInMasterBdd As VersionLogiciel) As Boolean
        Try
            Dim _MaJ_AsToBeDownloaded As Boolean = False

            ' CBool converts the stored string, so "True" or a non-zero number blocks the whole
            ' update check. A string that cannot convert throws and ends in the Catch, returning
            ' False.
            If Not CBool(m_svcInstaller.GetGenericXMLChampString("BlockMaj")) Then
                If Me.CheckForInternetConnection() AndAlso Me.m_AuMoinsUnMasterHostAccessible Then

                    ' Tentative d'enlevement de "/" car empeche la gennartion et suppression du ficier RarHelper
                    Dim folderApp As String = System.IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "LocaPlanning_v5\")

                    If currentParamVersionInMasterBdd IsNot Nothing Then

                        If currentParamVersionInMasterBdd.UrlDownload <> "" Then
                            ' A leftover file with the same name as the download target is deleted
                            ' first, so a stale copy is never taken for a fresh download.
                            If System.IO.File.Exists(System.IO.Path.Combine(folderApp, System.IO.Path.GetFileName(currentParamVersionInMasterBdd.UrlDownload))) Then
                                System.IO.File.Delete(System.IO.Path.Combine(folderApp, System.IO.Path.GetFileName(currentParamVersionInMasterBdd.UrlDownload)))
                            End If
                        End If


                        ' The user is asked only when the download URL is reachable and the
                        ' published version is strictly higher than the running one.
                        If Me.CheckIfFileMajAccessible(currentParamVersionInMasterBdd.UrlDownload) AndAlso Me.CheckIf_VersionDistanteSuperieurAVersionLocal(currentParamVersionInMasterBdd) Then
                            If MessageBox.Show("Mise à jour logiciel disponible " & System.Environment.NewLine & "Voulez-vous effectuer la mise à jour ?", "Mise à jour logiciel", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                _MaJ_AsToBeDownloaded = True
                            Else
                                ' Declining is allowed unless the minimum allowed version is also
                                ' above the running one. Then the refusal is flagged and the form
                                ' closes, and this method still returns False.
                                If Me.CheckIf_VersionMiniAutoriseeSuperieurAVersionLocal(currentParamVersionInMasterBdd) Then
                                    ' On ne lance plus le logiciel à moins de quitter et de réaliser la mise à jour
                                    '-------------------------------------------------------
                                    MessageBox.Show("Cette mise à jour logiciel est obligatoire, merci d'installer la dernière version du logiciel pour continuer", "Mise a jour logiciel", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Me.m_MajObligatoireRefusee = True
                                    Me.Close()

                                End If
                            End If
                        End If
                    End If

                End If
            End If

            ' Si mode WizardVersion ou si VT dans ce cas on lance application avec version active seulement si cette dernière est à jour
            If _MaJ_AsToBeDownloaded Then
                Return Me.CheckIfMajNonVerrouilleeForCurrentUser()
            End If

            Return _MaJ_AsToBeDownloaded
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Always returns True, so the result of GereVersionLogicielNonClickOnce is decided by the
    ''' user's answer alone.
    ''' </summary>
    Private Function CheckIfMajNonVerrouilleeForCurrentUser() As Boolean

        Return True
    End Function

    Private Function CheckIf_VersionDistanteSuperieurAVersionLocal(ByVal _currentParamVersionInMasterBdd As VersionLogiciel) As Boolean

        '' Récup des 3 versions dans un tableau
        '' Tant que niveau 1 version distante > niveau 1 version locale ==> on continue 
        '' Tant que niveau 1 version distante = niveau 1 version distante et Niveau 2 version distante > niveau 2 version locale et ==> on continue 
        '' Tant que niveau 1 version distante = niveau 1 version locale et compte 2 version distante = compte 2 version locale et Niveau 3 Revision distante > Niveau 3 Revison locale

        Dim _result As Boolean = False ' Par défaut on accepte le lancement du logiciel

        Dim niveau1Distant As Integer = 0
        Dim niveau2Distant As Integer = 0
        Dim niveau3Distant As Integer = 0

        Dim niveau4Distant As Integer = 0


        Dim niveau1Local As Integer = 0
        Dim niveau2Local As Integer = 0
        Dim niveau3Local As Integer = 0

        Dim niveau4Local As Integer = 0


        If _currentParamVersionInMasterBdd IsNot Nothing AndAlso _currentParamVersionInMasterBdd.Id > 0 Then

            ' ----------- 1. Version locale du logiciel --> App.info
            niveau1Local = My.Application.Info.Version.Major
            niveau2Local = My.Application.Info.Version.Minor
            niveau3Local = My.Application.Info.Version.Build
            niveau4Local = My.Application.Info.Version.Revision

            ' ------------ 2. Version la plus récente du logiciel dans l'entrepôt de fichier Windows Azur
            ' On récupère la version électronique du serveur 

            Dim _currentVersionElectronique As String
            _currentVersionElectronique = _currentParamVersionInMasterBdd.VersionActuel
            Dim tabRepere1 As String() = _currentVersionElectronique.Split(New Char() {"."c})

            Dim x As Integer = 0

            ' x counts every part, including empty or non-numeric ones, so position is kept.
            ' "5..7" sets part one to 5 and part three to 7, while part two stays 0. Parts after
            ' the fourth are ignored.
            For Each element In tabRepere1
                x += 1
                If element IsNot Nothing AndAlso element.Trim() <> "" AndAlso IsNumeric(element) Then
                    If x = 1 Then niveau1Distant = CInt(element)
                    If x = 2 Then niveau2Distant = CInt(element)
                    If x = 3 Then niveau3Distant = CInt(element)
                    If x = 4 Then niveau4Distant = CInt(element)
                End If
            Next
            '--------------------------------------
            If niveau1Distant > niveau1Local Then
                _result = True
            ElseIf niveau1Distant = niveau1Local And niveau2Distant > niveau2Local Then
                _result = True
            ElseIf niveau1Distant = niveau1Local And niveau2Distant = niveau2Local And niveau3Distant > niveau3Local Then
                _result = True
            ElseIf niveau1Distant = niveau1Local And niveau2Distant = niveau2Local And niveau3Distant = niveau3Local And niveau4Distant > niveau4Local Then
                _result = True
            Else
                _result = False
            End If
        End If

        Return _result
    End Function

    Private Function CheckIf_VersionMiniAutoriseeSuperieurAVersionLocal(ByVal _currentParamVersionInMasterBdd As VersionLogiciel) As Boolean

        Dim _result As Boolean = False ' Par défaut on accepte le lancement du logiciel

        Dim niveau1Minimal As Integer = 0
        Dim niveau2Minimal As Integer = 0
        Dim niveau3Minimal As Integer = 0

        Dim niveau4Minimal As Integer = 0


        Dim niveau1Local As Integer = 0
        Dim niveau2Local As Integer = 0
        Dim niveau3Local As Integer = 0

        Dim niveau4Local As Integer = 0


        If _currentParamVersionInMasterBdd IsNot Nothing AndAlso _currentParamVersionInMasterBdd.Id > 0 Then

            ' ----------- 1. Version locale du logiciel --> App.info
            niveau1Local = My.Application.Info.Version.Major
            niveau2Local = My.Application.Info.Version.Minor
            niveau3Local = My.Application.Info.Version.Build
            niveau4Local = My.Application.Info.Version.Revision

            ' ------------ 2. Version la plus récente du logiciel dans l'entrepôt de fichier Windows Azur
            ' On récupère la version électronique du serveur 

            Dim _currentVersionElectronique As String = _currentParamVersionInMasterBdd.VersionMini
            Dim tabRepere1 As String() = _currentVersionElectronique.Split(New Char() {"."c})

            Dim x As Integer = 0

            For Each element In tabRepere1
                x += 1
                If element IsNot Nothing AndAlso element.Trim() <> "" AndAlso IsNumeric(element) Then
                    If x = 1 Then niveau1Minimal = CInt(element)
                    If x = 2 Then niveau2Minimal = CInt(element)
                    If x = 3 Then niveau3Minimal = CInt(element)
                    If x = 4 Then niveau4Minimal = CInt(element)
                End If
            Next

            If niveau1Minimal > niveau1Local Then
                _result = True
            ElseIf niveau1Minimal = niveau1Local And niveau2Minimal > niveau2Local Then
                _result = True
            ElseIf niveau1Minimal = niveau1Local And niveau2Minimal = niveau2Local And niveau3Minimal > niveau3Local Then
                _result = True
            ElseIf niveau1Minimal = niveau1Local And niveau2Minimal = niveau2Local And niveau3Minimal = niveau3Local And niveau4Minimal > niveau4Local Then
                _result = True
            Else
                _result = False
            End If
        End If

        Return _result
    End Function

#End Region


    Private Sub GereParametreCultureInfo()

    End Sub

    ''' <summary>
    ''' Runs when the form is disposed; the return value of the network call is discarded.
    ''' </summary>
    Private Sub MDIPrincipal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call Me.m_svcInstaller.GetFonctionnementNetwork()
    End Sub

    ''' <summary>
    ''' Opens another planning child from the menu. Unlike the start-up version, the caption has no
    ''' user id or offline marker, the parent window state is left alone and the refresh timer is
    ''' not started again.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewWindowToolStripMenuItem.Click, NewToolStripMenuItem.Click
        ' A positive default mode from the context overrides the current display mode for this and
        ' later windows; zero or less keeps the current mode.
        If Me.m_AppContext.ModeAffichagePlanningParDefaut > 0 Then
            Me.m_ModeAffichageCalendrier = Me.m_AppContext.ModeAffichagePlanningParDefaut
        End If

        Dim currentFrm As New FrmContainerPrincipal2(Me.m_ModeAffichageCalendrier)
        currentFrm.MdiParent = Me
        ' Number each new child and show this number in the window caption.
        m_ChildFormNumber = m_ChildFormNumber + 1
        currentFrm.Text = "Planning N° " & CStr(m_ChildFormNumber) & " [" & Me.m_LibelleCurrentServeurBdd + "]"

        If Me.m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso Me.m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
            Me.GenericItemToolStripMenuItem.Text = Me.m_AppContext.GenericItemLibelleParam.NomGenericItem
        End If
        '-----------------------------------------------------------------
        currentFrm.AppContext = Me.AppContext
        '----------------- Permet d'alimenter en données de démarrage
        currentFrm.PerformLoad()


        currentFrm.WindowState = FormWindowState.Maximized

        '---------------- Attention avant Frm MADI OK
        currentFrm.Show()

    End Sub

#Region "Print Support"
    ''' <summary>
    ''' Print and print preview open the same edit manager in a 600 by 400 modal window, so both
    ''' menu entries behave the same.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object,
                                             ByVal e As EventArgs) _
    Handles PrintToolStripMenuItem.Click


        Dim ctrlEditionManager As New CtrlEditManagerWpf
        ctrlEditionManager.AppContext = Me.m_AppContext
        ctrlEditionManager.PerformLoad()


        Dim frm As New FrmContainerWpf(ctrlEditionManager, False)
        frm.StartPosition = FormStartPosition.CenterParent

        frm.Width = 600
        frm.Height = 400
        frm.ShowDialog()

    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object,
                                                    ByVal e As EventArgs) _
    Handles PrintPreviewToolStripMenuItem.Click

        Dim ctrlEditionManager As New CtrlEditManagerWpf
        ctrlEditionManager.AppContext = Me.m_AppContext
        ctrlEditionManager.PerformLoad()


        Dim frm As New FrmContainerWpf(ctrlEditionManager, False)
        frm.StartPosition = FormStartPosition.CenterParent

        frm.Width = 600
        frm.Height = 400
        frm.ShowDialog()
    End Sub
#End Region

#Region "Cut / Copy / Paste Support"

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object,
                                           ByVal e As EventArgs) _
    Handles CutToolStripMenuItem.Click


    End Sub


    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object,
                                            ByVal e As EventArgs) _
    Handles CopyToolStripMenuItem.Click
    End Sub


    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object,
                                             ByVal e As EventArgs) _
    Handles PasteToolStripMenuItem.Click
    End Sub

#End Region

#Region "Objet Business"

#End Region

#Region "Gestion Menus Béta Testeurs"

    ' Ici dans les version bêta, les menus, amenés à disparaitre pour la version finale ( Paneau de navigation) sont gérées
    ' pour faire de la mise au point, test fonctionnelle du produit.

#Region "Chantier"
    Private Sub ChantiersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChantiersToolStripMenuItem.Click
        Me.GereChantierDepuisMDI()
    End Sub
#End Region
#Region "Locations"
    ''' <summary>
    ''' Opens the event grid filtered on locations as a modal dialog after the CanShowEvt right
    ''' check. Without the right, only the standard insufficient-rights message is shown.
    ''' </summary>
    Private Sub GestionDesLocationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestionDesLocationsToolStripMenuItem.Click
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then
                Dim ctrlEvenementsGrid As New CtrlEvenementsGrid

                ' The planning period start is applied before the context and type are set and
                ' before PerformLoad, so the grid loads with that period.
                AppliqueDebutPeriodePlanning(ctrlEvenementsGrid)
                ctrlEvenementsGrid.AppContext = Me.AppContext
                ctrlEvenementsGrid.IdEvenementType = EvenementTypeEnum.Location
                ctrlEvenementsGrid.TitreFormulaire = "Gestion des locations ..."
                ctrlEvenementsGrid.Dock = DockStyle.Fill
                ctrlEvenementsGrid.PerformLoad()
                ctrlEvenementsGrid.ShowEvenementsByType(EvenementTypeEnum.Location)
                Dim frmCtrlEvenementsGrid As New FrmContainer(ctrlEvenementsGrid)

                Dim ret As DialogResult
                ret = CType(frmCtrlEvenementsGrid, Form).ShowDialog()
                ' The modal container is disposed as soon as the dialog returns, since ShowDialog
                ' does not dispose it on close.
                frmCtrlEvenementsGrid.Dispose()

                ' The planning is refreshed only when the dialog ends with Cancel. Other results
                ' leave the planning as it is.
                If ret = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other grids this one is shown modeless and gets no AppContext, so the main window
    ''' stays usable while it is open.
    ''' </summary>
    Private Sub VéhiculeLivraisonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VéhiculeLivraisonToolStripMenuItem.Click
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then
                Dim ctrlVehiculeLivraison As New CtrlVehiculeLivraisons
                ctrlVehiculeLivraison.Dock = DockStyle.Fill
                ctrlVehiculeLivraison.ShowVehiculeLivraisons()
                Dim frmCtrlVehiculeLivraison As New FrmContainer(ctrlVehiculeLivraison)

                frmCtrlVehiculeLivraison.Show()
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as the locations grid, filtered on deliveries with its own title.
    ''' </summary>
    Private Sub GestionLivraisonsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestionLivraisonsToolStripMenuItem.Click
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then

                Dim ctrlEvenementsGrid As New CtrlEvenementsGrid

                AppliqueDebutPeriodePlanning(ctrlEvenementsGrid)
                ctrlEvenementsGrid.AppContext = Me.AppContext
                ctrlEvenementsGrid.IdEvenementType = EvenementTypeEnum.Livraison
                ctrlEvenementsGrid.TitreFormulaire = "Gestion des livraisons ..."
                ctrlEvenementsGrid.Dock = DockStyle.Fill
                ctrlEvenementsGrid.PerformLoad()
                ctrlEvenementsGrid.ShowEvenementsByType(EvenementTypeEnum.Livraison)
                Dim frmCtrlEvenementsGrid As New FrmContainer(ctrlEvenementsGrid)

                Dim ret As DialogResult
                ret = CType(frmCtrlEvenementsGrid, Form).ShowDialog()
                frmCtrlEvenementsGrid.Dispose()

                If ret = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRafraichissementPlanningDepuisMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region
#Region "Alarmes"
    ''' <summary>
    ''' Same flow as the locations grid, filtered on alarms. Closing with Cancel refreshes the
    ''' messages instead of the planning.
    ''' </summary>
    Private Sub AlarmesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlarmesToolStripMenuItem.Click
        Try
            If Me.m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanShowEvt, Me.m_AppContext) Then

                Dim ctrlEvenementsGrid As New CtrlEvenementsGrid

                AppliqueDebutPeriodePlanning(ctrlEvenementsGrid)
                ctrlEvenementsGrid.AppContext = Me.AppContext
                ctrlEvenementsGrid.IdEvenementType = EvenementTypeEnum.Alarme
                ctrlEvenementsGrid.TitreFormulaire = "Gestion des alarmes ..."
                ctrlEvenementsGrid.Dock = DockStyle.Fill

                ctrlEvenementsGrid.PerformLoad()
                ctrlEvenementsGrid.ShowEvenementsByType(EvenementTypeEnum.Alarme)
                Dim frmCtrlEvenementsGrid As New FrmContainer(ctrlEvenementsGrid)

                Dim ret As DialogResult
                ret = CType(frmCtrlEvenementsGrid, Form).ShowDialog()
                frmCtrlEvenementsGrid.Dispose()

                If ret = Windows.Forms.DialogResult.Cancel Then
                    DeclencheRaffraichissementMessageFromMDI()
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanShowEvt))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region
#Region "Gestion Client"
    Private Sub ClientToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientToolStripMenuItem.Click
        Me.GereClientsDepuisMDI()
    End Sub

#End Region


#End Region

End Class
