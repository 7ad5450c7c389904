' Runs the toolbar and menu commands of the main MDI window: invoices that can be prefilled from a
' rental contract, the settings dialog and its hand-off to open planning windows, a map of the
' client's address, support mail, the licence dialog, and the search and stock screens. Most
' commands build a control, give it m_AppContext, call PerformLoad and host it in a container
' form, either modal or not. Invoicing and settings first check the user's right through
' m_userDroitHelper. Support mail goes through three steps: EnvoiBugTracking checks the port and
' starts BackgroundWorkerMDI, its DoWork sends through the first SMTP server that answers, and its
' completion handler starts BackgroundWorkerMDI2, which clears the status bar after a delay.
Imports System.Text
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.CoreStd
Imports System.Net.Mail
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.UiLib

Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

 
    ''' <summary>
    ''' Status-bar text used by the support-mail steps: set to "sending" at start, then success or
    ''' failure on completion, then back to "Etat" when the delay worker finishes.
    ''' </summary>
    Public WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Runs the support-mail send; its DoWork and RunWorkerCompleted handlers are attached in
    ''' EnvoiBugTracking, not through Handles.
    ''' </summary>
    Friend WithEvents BackgroundWorkerMDI As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Shown during a support send and set to 0, then 50 before the worker starts, then 100 on
    ''' completion; hidden again by the delayed reset.
    ''' </summary>
    Friend WithEvents StatutBarreProgressBar As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' Used only as a timer: started after each send completes, it sleeps and then its completion
    ''' handler resets the status bar.
    ''' </summary>
    Friend WithEvents BackgroundWorkerMDI2 As System.ComponentModel.BackgroundWorker
    
    
    ''' <summary>
    ''' Shown or hidden after the licence dialog closes, depending on what GetAutaurisationPro
    ''' returns.
    ''' </summary>
    Friend WithEvents ToolStripButtonLicence As ToolStripButton
    
    ''' <summary>
    ''' Opens a new invoice screen when the user has CanFact. Before that, it asks for an optional
    ''' rental-contract number; when a valid number is given, the invoice's header, lines and footer
    ''' are generated from that contract.
    ''' </summary>
    Private Sub ToolStripButtonFacturation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonFactures.Click
        Try
            If m_userDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanFact, m_AppContext) Then


                Dim svcFact As IServiceFacture2018 = ServiceFactory.CreateServiceFacture2018()
                Dim helperFact As New ServiceStd.Facture2018Helper
                helperFact.AppContext = m_AppContext


                ' The Oui/Non dialog also serves as the contract-number prompt. OK with a numeric
                ' text starts the prefill. An empty text, a non-numeric text or Non skips it, and
                ' the invoice opens blank.
                Dim ctrlDemande As New CtrlDemandeSimpleTexte
                ctrlDemande.TextBoutonOK = "Oui"
                ctrlDemande.TextBoutonCancel = "Non"
                ctrlDemande.TitreForm = "Liaison Facture - Contrat location"
                ctrlDemande.CurrentLabel = "Voulez-vous générer la facture à partir d'un Contrat de location ?" + System.Environment.NewLine + "Si oui, renseigner le n° de contrat ici"
                ctrlDemande.ShowSimpleText()
                Dim frmDLg As New FrmContainer(ctrlDemande)
                ' These three stay Nothing unless a contract was looked up, and the invoice
                ' control receives them as they are, so Nothing means nothing is prefilled.
                Dim lstLigneFactureFromContratLoc As FactLigne2018List = Nothing
                Dim enteteFactureFromContratLoc As FactEntete2018 = Nothing
                Dim piedFactureFromContratLoc As FactPied2018 = Nothing
                If frmDLg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ctrlDemande.UpdateSimpleTexte()
                    If ctrlDemande.CurrentTexte <> "" Then
                        ' IsNumeric also accepts decimal text, which CInt rounds (for example
                        ' "12.7" gives 13). A number too large for Integer makes CInt throw; the
                        ' outer Catch then shows the error and no invoice screen opens.
                        If IsNumeric(ctrlDemande.CurrentTexte) Then
                            Dim helperEvnmt As New ServiceStd.EvenementHelper
                            helperEvnmt.AppContext = m_AppContext
                            Dim currentContratLoc2017 As New CoreStd.MasterContratLocation
                            currentContratLoc2017.NumMasterContrat = CInt(ctrlDemande.CurrentTexte)
                            ' The invoice lines are generated from the contract number alone,
                            ' while the header and footer receive the whole contract object,
                            ' including the linked rentals loaded here.
                            currentContratLoc2017.LocationMaster = helperEvnmt.GetAllLocationLieeAnCreateMasterLoc(currentContratLoc2017.NumMasterContrat)
                            If currentContratLoc2017 IsNot Nothing Then
                                currentContratLoc2017.AppContext = AppContext
                                lstLigneFactureFromContratLoc = helperFact.GenereFactLigneFromContratLoc(currentContratLoc2017.NumMasterContrat)
                                enteteFactureFromContratLoc = helperFact.GenereEnteteFromContratLoc(currentContratLoc2017)
                                piedFactureFromContratLoc = helperFact.GenerePiedFromContratLoc(currentContratLoc2017)
                                ' If no lines come back, the user is told. The header and footer
                                ' generated so far are still passed on, and the invoice screen
                                ' opens anyway.
                                If lstLigneFactureFromContratLoc Is Nothing OrElse lstLigneFactureFromContratLoc.Count = 0 Then
                                    Dim str As New System.Text.StringBuilder
                                    str.AppendLine("Contrat de location non généré ou inexistant.")
                                    str.AppendLine("Certaines informations n'ont pas pu être générées automatiquement")
                                    System.Windows.Forms.MessageBox.Show(str.ToString(), "Contrat location non généré", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                                End If
                            Else
                                Dim str As New System.Text.StringBuilder
                                str.AppendLine("Contrat de location non généré ou inexistant.")
                                str.AppendLine("Certaines informations n'ont pas pu être générées automatiquement")
                                System.Windows.Forms.MessageBox.Show(str.ToString(), "Contrat location non trouvé", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If


                ' The invoice screen is shown non-modally in a WPF host with a minimum size of
                ' 1280x850, so this handler returns while the screen stays open.
                Dim ctrl As New CtrlFactureWpf
                ctrl.Properties.AffichageBoutonFermer = True
                ctrl.TypeFacture = CoreStd.FactureTypeEnum.Facture
                ctrl.TitreFormulaire = "Facture..."
                ctrl.EnteteFactureFromContratLoc = enteteFactureFromContratLoc
                ctrl.LstLigneFactureFromContratLoc = lstLigneFactureFromContratLoc
                ctrl.PiedFactureFromContratLoc = piedFactureFromContratLoc
                ctrl.AppContext = m_AppContext
                ctrl.PerformLoad()
                Dim frm As New FrmContainerWpf(ctrl, True)
                frm.MinimumSize = New System.Drawing.Size(1280, 850)
                frm.Show()
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
            End If
        Catch ex As Exception
            ' Any failure in the prompt, the contract lookup or the screen load ends here as a
            ' plain message box.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the active MDI child. When no child is open, the same button closes the main window
    ''' itself.
    ''' </summary>
    Private Sub ToolStripButtonFermerChildCourant_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonFermerChildCourant.Click
        If ActiveMdiChild IsNot Nothing Then
            ActiveMdiChild.Close()
        Else
            Me.Close()
        End If
    End Sub
    Private Sub ToolStripButtonBddConnect_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonBddConnect.Click
        DefiniModeFonctionnementNetworkDepuisMDI()
    End Sub
    ''' <summary>
    ''' Opens a map of the software user's client address in the browser. It uses GPS coordinates
    ''' when both latitude and longitude are non-empty, and otherwise the street, postcode, town and
    ''' country.
    ''' </summary>
    Private Sub ToolStripButtonMaps_Click(sender As System.Object, e As System.EventArgs) Handles MapsToolStripMenuItem.Click
        Try
            Dim googleRequest As String = String.Empty
            ' Without a client whose idClient is above 0, no request is built and no browser is
            ' started.
            If Me.m_AppContext.ClientUserLogiciel IsNot Nothing AndAlso Me.m_AppContext.ClientUserLogiciel.idClient > 0 Then
                If Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude <> "" AndAlso Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude <> "" Then
                    Dim map As New MapsTools
                    Dim gps As New CoordonneesGPS
                    gps.Latitude = Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Latitude
                    gps.Longitude = Me.m_AppContext.ClientUserLogiciel.Adresse.GPS_Coordonnees.Longitude
                    googleRequest = map.PrepareRequestGetMapsByGeoCode(gps)
                Else
                    ' The country defaults to "france". It is replaced by the stored country's
                    ' French label only when the lookup returns a country whose id matches the
                    ' address's id.
                    Dim country As String = "france"
                    Dim map As New MapsTools
                    If Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays > 0 Then
                        Dim pays As CoreStd.Pays = m_svcLocalisation.GetPaysByIdPays(Me.m_AppContext.ClientUserLogiciel.Adresse.idPays)
                        If pays IsNot Nothing AndAlso pays.IdPays = Me.m_AppContext.ClientUserLogiciel.Adresse.IdPays Then
                            country = pays.LibelleFR
                        End If
                    End If
                    ' The street part joins number and line one with a space, so Numero "12" and
                    ' AdresseLigne1 "rue X" give "12 rue X".
                    googleRequest = map.PrepareRequestGetMapsByAdress(Me.m_AppContext.ClientUserLogiciel.Adresse.Numero + " " + Me.m_AppContext.ClientUserLogiciel.Adresse.AdresseLigne1, Me.m_AppContext.ClientUserLogiciel.Adresse.CodePostal, Me.m_AppContext.ClientUserLogiciel.Adresse.Ville, country)
                End If
                ' Process.Start on a URL opens it in the default browser. Mono cannot start a URL
                ' ("Cannot find the specified file"), so there the desktop's opener, xdg-open, is given it.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    Process.Start("xdg-open", """" & googleRequest & """")
                Else
                    Process.Start(googleRequest)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the messages dialog modally. Closing it with Cancel makes every open
    ''' FrmContainerPrincipal2 window refresh its messages; OK refreshes nothing.
    ''' </summary>
    Private Sub ToolStripButtonMessage_Click(sender As System.Object, e As System.EventArgs)
        Try
            Dim ctrlMessage As New CtrlMessages
            ctrlMessage.TitreFormulaire = "Gestion des messages ..."
            ctrlMessage.Dock = DockStyle.Fill
            ctrlMessage.ShowMessages()
            Dim frm As New FrmContainer(ctrlMessage)
            If frm.ShowDialog() = DialogResult.Cancel Then
                For Each c As Form In Me.MdiChildren
                    If c IsNot Nothing AndAlso TypeOf (c) Is FrmContainerPrincipal2 Then
                        DirectCast(c, FrmContainerPrincipal2).DeclencheRaffraichissementMessageFromMDI()
                    End If
                Next c
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub HelpToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Try
            ' Opens the support forum in the default browser; failure to start it is shown as a
            ' message.
            Process.Start("http://www.editeur-logiciel.example/forum/")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ToolStripButtonConfiguration_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonConfiguration.Click
        GereParametrageDepuisMDI()
    End Sub

    ''' <summary>
    ''' Runs the settings workflow for users with CanParam. A non-modal progress window is shown
    ''' while the settings control loads, then the settings dialog opens modally. On OK the settings
    ''' are saved, m_AppContext is read again from storage, and the result is pushed to open
    ''' planning windows.
    ''' </summary>
    Public Sub GereParametrageDepuisMDI()
        Try
            If m_userDroitHelper.IsAutoriser(CoreStd.UtilisateurDroitEnum.CanParam, Me.m_AppContext) Then


                ' Two progress controls are prepared up front, one for loading and one for saving.
                ' Both run from 0 to 10; the values set below (4, 6, 7, 8, 10) are fixed
                ' checkpoints, not measured progress.
                Dim ctrlInfoLoad As New CtrlProgressBarSimple
                ctrlInfoLoad.ProgressBar1.Value = 0
                ctrlInfoLoad.ProgressBar1.Maximum = 10
                ctrlInfoLoad.TitreProgressBar = "Chargement paramétrage, veuillez patienter ..."
                ctrlInfoLoad.Label1.Text = ""
                ctrlInfoLoad.Label1.Visible = False
                ctrlInfoLoad.AfficheUniquementBoutonFermer = True

                Dim ctrlInfoMaj As New CtrlProgressBarSimple
                ctrlInfoMaj.ProgressBar1.Value = 0
                ctrlInfoMaj.ProgressBar1.Maximum = 10
                ctrlInfoMaj.TitreProgressBar = "Mise à jour du paramétrage, veuillez patienter ..."
                ctrlInfoMaj.Label1.Text = ""
                ctrlInfoMaj.Label1.Visible = False
                ctrlInfoMaj.AfficheUniquementBoutonFermer = True


                Dim frmLoad As New FrmContainer(ctrlInfoLoad) With {.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen}
                Dim ctrlOngletParam As New CtrlOngletParametrageGeneral
                frmLoad.Show()
                Try
                    ' InnerControl is ctrlInfoLoad, so these casts move the bar of the loading
                    ' window shown just above.
                    DirectCast(frmLoad.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4


                    ' AppContext is assigned before PerformLoad and ShowAppContext, the same order
                    ' every screen in this file uses before loading.
                    ctrlOngletParam.AppContext = m_AppContext
                    ctrlOngletParam.PerformLoad()
                    DirectCast(frmLoad.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                    ctrlOngletParam.ShowAppContext()
                    DirectCast(frmLoad.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                Finally
                    ' The loading window is hidden and disposed before the modal settings dialog
                    ' opens, and also when loading fails.
                    frmLoad.Hide()
                    frmLoad.Dispose()
                End Try
                Dim frmGereParam As New FrmContainer(ctrlOngletParam)
                If frmGereParam.ShowDialog() = DialogResult.OK Then

                    ' The save window is built from ctrlInfoMaj, and its bar is set to 4 before
                    ' Show, so it opens already at that step.
                    Dim frmMAJ As New FrmContainer(ctrlInfoMaj)

                    DirectCast(frmMAJ.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                    frmMAJ.Show()


                    ' The control's own UpdateAppContext runs before the helper saves
                    ' ctrlOngletParam.AppContext. This keeps the dialog's edits taken in before
                    ' the save.
                    ctrlOngletParam.UpdateAppContext()

                    DirectCast(frmMAJ.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                    m_helperAppContext.UpdateAppContext(ctrlOngletParam.AppContext)

                    DirectCast(frmMAJ.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
                    ' After the save, m_AppContext is replaced by a context read again from
                    ' storage. It is read per user when user management is on and a user is logged
                    ' in; otherwise id 0 is used.
                    If Me.m_AppContext.CurrentUtilisateur IsNot Nothing AndAlso Me.m_AppContext.GererUtilisateur Then
                        Me.m_AppContext = m_helperAppContext.GetAppContext(Me.m_AppContext.CurrentUtilisateur.IdUserLogiciel)

                    Else
                        Me.m_AppContext = m_helperAppContext.GetAppContext(0)
                    End If
                    DirectCast(frmMAJ.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                    ' The menu caption takes the custom generic-item name only when one is set;
                    ' otherwise it keeps its current text.
                    If Me.m_AppContext.GenericItemLibelleParam IsNot Nothing AndAlso Me.m_AppContext.GenericItemLibelleParam.NomGenericItem <> "" Then
                        Me.GenericItemToolStripMenuItem.Text = Me.m_AppContext.GenericItemLibelleParam.NomGenericItem
                    End If


                    ' The agency list and the item locations as of now are reloaded into the new
                    ' context before it is handed to the planning windows.
                    m_helperAppContext.RefreshOrLoadListAllAgence(Me.m_AppContext)
                    m_helperAppContext.RefreshOrLoadEmplacmentItem(Me.m_AppContext, DateTime.Now)

                    DirectCast(frmMAJ.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                    frmMAJ.Hide()
                    frmMAJ.Dispose()
                    If Me.MdiChildren.Count > 0 Then TransmetParametrageAuxPlannings()

                Else
                    ' When the dialog is not confirmed, and the control reports user management as
                    ' not OK while the edited context has it switched on, user management is
                    ' turned off in the current context and saved.
                    If ctrlOngletParam.GestionUserIsNotOk And ctrlOngletParam.AppContext.GererUtilisateur Then
                        Me.m_AppContext.GererUtilisateur = False
                        Me.m_helperAppContext.UpdateAppContext(Me.m_AppContext)
                    End If
                End If
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanParam))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ' The planning windows host WPF: in a method of their own so that the settings screen runs where WPF is missing (Mono).
    Private Sub TransmetParametrageAuxPlannings()
                    ' Each planning window gets the new context and colour set, shows the colours,
                    ' and refreshes its tab info without raising events. Only after that does it
                    ' reload its planning, so the reload uses the new settings.
                    For Each c As Form In Me.MdiChildren
                        If c IsNot Nothing AndAlso TypeOf (c) Is FrmContainerPrincipal2 Then
                            DirectCast(c, FrmContainerPrincipal2).AppContext = Me.AppContext
                            DirectCast(c, FrmContainerPrincipal2).CurrentJeuCouleur = Me.m_AppContext.JeuCouleur
                            DirectCast(c, FrmContainerPrincipal2).ShowJeuCouleur()
                            DirectCast(c, FrmContainerPrincipal2).RefreshInfosInCtrlOngletSansFireEvent()
                            DirectCast(c, FrmContainerPrincipal2).DeclencheRafraichissementPlanningDepuisMDI()
                        End If
                    Next
    End Sub
    Private Sub ToolStripButtonSuivi_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonMailBugTracking.Click
        ContactSupportFromMDI()
    End Sub
    ''' <summary>
    ''' Opens the support-mail form with the registered user and no category selected. On OK it
    ''' reads back the SuiviSoft and passes it to EnvoiBugTracking, which sends it in the
    ''' background.
    ''' </summary>
    Public Sub ContactSupportFromMDI()
        Try
            Dim ctrlMail As New CtrlMailBugTracking
            ctrlMail.PerformLoad()
            ' The registered user is assigned after PerformLoad, and the category is selected only
            ' once the form's combo has been loaded.
            ctrlMail.CurrentUserRegister = Me.m_CurrentUserRegisterTmp
            ctrlMail.CboCategorieSuiviSoft1.SelectCategorieSuiviById(CategorieSuiviEnum.AucunCategorie)
            Dim frm As New FrmContainer(ctrlMail)
            If frm.ShowDialog() = DialogResult.OK Then

                ctrlMail.updateSuiviSoft()
                If ctrlMail.CurrentSuiviSoft IsNot Nothing Then
                    EnvoiBugTracking(ctrlMail.CurrentSuiviSoft)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Before anything starts, checks that port 587 answers on the host from the SmtpHost setting,
    ''' or on the built-in host when that setting is missing. If the port is closed, it explains and
    ''' sends nothing. Otherwise it returns as soon as the worker starts, before the mail is sent.
    ''' </summary>
    Public Function EnvoiBugTracking(_mess As CoreStd.SuiviSoft) As Boolean

        If TestOuverturePort(If(Configuration.ConfigurationManager.AppSettings("SmtpHost"), "SSL0.OVH.NET"), 587) Then
            BackgroundWorkerMDI.WorkerReportsProgress = True
            BackgroundWorkerMDI.WorkerSupportsCancellation = True
            ToolStripStatusLabel.Visible = True
            ToolStripStatusLabel.Text = "Message en cours d'envoi ..."
            StatutBarreProgressBar.Visible = True
            StatutBarreProgressBar.Value = 0
            ' Removing and then adding keeps exactly one subscription per handler however many
            ' messages are sent. Without the removals, each send would add another copy, and a
            ' mail would go out once per earlier send.
            RemoveHandler BackgroundWorkerMDI.DoWork, AddressOf BgwDoWorkSimulBugTrackingSendMail
            RemoveHandler BackgroundWorkerMDI.RunWorkerCompleted, AddressOf BgwRunWorkerCompletedBugTrackingSendMail
            AddHandler BackgroundWorkerMDI.DoWork, AddressOf BgwDoWorkSimulBugTrackingSendMail
            AddHandler BackgroundWorkerMDI.RunWorkerCompleted, AddressOf BgwRunWorkerCompletedBugTrackingSendMail
            StatutBarreProgressBar.Value = 50
            ' RunWorkerAsync throws while an earlier send is still running. That exception reaches
            ' the Catch of the caller, ContactSupportFromMDI.
            BackgroundWorkerMDI.RunWorkerAsync(_mess)
        Else
            MessageBox.Show("Envoi du message impossible, le port 587 semble fermé " + System.Environment.NewLine + "Merci d'autoriser les connexions sortantes via le port 587 dans votre firewall / infrastructure et de retenter l'envoi du message" + System.Environment.NewLine + System.Environment.NewLine + "Si le problème persiste, vous pouvez poster un message sur le forum : http://www.editeur-logiciel.example/forum/ pour obtenir de l'aide", "Envoi message impossible", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Runs on the worker thread. It builds an HTML mail with the category and title in the
    ''' subject, the description and requester details in the body, and an optional attachment. It
    ''' then sends through the first of two SMTP servers whose port answers. e.Result becomes True
    ''' only after a Send returns; if neither port answers, it stays Nothing and the completion
    ''' handler reports failure.
    ''' </summary>
    Private Sub BgwDoWorkSimulBugTrackingSendMail(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim helper As New ServeurSmtp
        ' The argument is the SuiviSoft handed to RunWorkerAsync in EnvoiBugTracking.
        Dim _msg As CoreStd.SuiviSoft = CType(e.Argument, SuiviSoft)
        Dim mailMsg As System.Net.Mail.MailMessage = Nothing
        Try
            'Configure MailMessage structure
            mailMsg = New MailMessage()
            Dim addressTo As MailAddress
            Dim addressFrom As MailAddress

            addressTo = New MailAddress("contact@editeur-logiciel.example")
            mailMsg.To.Add(addressTo)


            Dim _strCategSuivi As String = String.Empty
            ' Maps the stored category number: 1 Amelioration, 2 Annomalie, 3 Information,
            ' 4 Hotline; any other value leaves the category empty in the subject.
            Select Case _msg.Categorie
                Case CategorieSuiviEnum.Amelioration
                    _strCategSuivi = CategorieSuiviEnumTools.GetLibelle(CategorieSuiviEnum.Amelioration)
                Case CategorieSuiviEnum.Annomalie
                    _strCategSuivi = CategorieSuiviEnumTools.GetLibelle(CategorieSuiviEnum.Annomalie)
                Case CategorieSuiviEnum.Hotline
                    _strCategSuivi = CategorieSuiviEnumTools.GetLibelle(CategorieSuiviEnum.Hotline)
                Case CategorieSuiviEnum.Information
                    _strCategSuivi = CategorieSuiviEnumTools.GetLibelle(CategorieSuiviEnum.Information)
                Case Else
                    _strCategSuivi = String.Empty
            End Select

            ' Label and title are joined by ")" with no space, so label "X" and Libelle "Crash"
            ' give a subject ending in "catégorie :X)Crash". An unknown category leaves "catégorie
            ' :)" followed by the title.
            mailMsg.Subject = "[Message LocaPlanning] - catégorie :" + _strCategSuivi + ")" + _msg.Libelle
            mailMsg.IsBodyHtml = True               'Set IsBodyHtml to true means you can send HTML email.

            ' The requester block starts with line breaks and a separator line. The newlines added
            ' by AppendLine are plain whitespace in an HTML body, so the visible breaks come from
            ' the <br /> tags.
            Dim _infoDemandeur As New StringBuilder("<br />")
            _infoDemandeur.AppendLine("<br />")
            _infoDemandeur.Append("############# infos demandeur ##############<br /><br />")
            _infoDemandeur.AppendLine("<br />")

            ' Registered-user id and email are added only for a known user with an id above 0; the
            ' email typed in the form is always added.
            If Me.m_CurrentUserRegisterTmp IsNot Nothing AndAlso Me.m_CurrentUserRegisterTmp.IdUserRegister > 0 Then
                _infoDemandeur.Append("!!! Infos Utilisateur enregistré !!!")
                _infoDemandeur.AppendLine("<br />")
                _infoDemandeur.Append("idUserLogiciel : " & Me.m_CurrentUserRegisterTmp.IdUserRegister & "<br />")
                _infoDemandeur.Append("email saisie dans userregister: " & Me.m_CurrentUserRegisterTmp.Email1)
                _infoDemandeur.AppendLine("<br />")
                _infoDemandeur.Append("!!! Fin Utilisateur enregistré !!!")
            End If

            _infoDemandeur.AppendLine("<br />")
            _infoDemandeur.Append("Email saisie dans formulaire : " & _msg.DemandeurEmail)

            If _msg.DemandeurinfosComplement <> String.Empty Then
                _infoDemandeur.AppendLine("<br/>")
                _infoDemandeur.Append("<br />Compléments : <br />" & _msg.DemandeurinfosComplement)
            End If

            mailMsg.Body = _msg.Descriptif + System.Environment.NewLine + _infoDemandeur.ToString()
            ' The file is attached only when the path is non-empty and the file exists; a missing
            ' file is skipped without notice.
            If _msg.CheminFicherJoint <> String.Empty AndAlso System.IO.File.Exists(_msg.CheminFicherJoint) Then
                mailMsg.Attachments.Add(New System.Net.Mail.Attachment(_msg.CheminFicherJoint))
            End If

            ' The primary server is tried first; if its port does not answer, the secondary server
            ' is used with its own login. The From address is always the login of whichever server
            ' sends, and both connections enable SSL.
            If TestOuverturePort(helper.SmtpHost, CInt(helper.SmtpPort)) Then

                addressFrom = New MailAddress(helper.SmtpLogin)
                mailMsg.From = addressFrom


                Using mysmtpClient As New SmtpClient(helper.SmtpHost, CInt(helper.SmtpPort))
                    mysmtpClient.EnableSsl = True
                    Dim ntwrkCre As New System.Net.NetworkCredential(helper.SmtpLogin, helper.SmtpPassword)
                    mysmtpClient.Credentials = ntwrkCre
                    mysmtpClient.Send(mailMsg)
                End Using
                e.Result = True

            ElseIf TestOuverturePort(helper.SmtpHost_2, CInt(helper.SmtpPort_2)) Then

                addressFrom = New MailAddress(helper.SmtpLogin_2)
                mailMsg.From = addressFrom


                Using mysmtpClient As New SmtpClient(helper.SmtpHost_2, CInt(helper.SmtpPort_2))
                    mysmtpClient.EnableSsl = True
                    Dim ntwrkCre As New System.Net.NetworkCredential(helper.SmtpLogin_2, helper.SmtpPassword_2)
                    mysmtpClient.Credentials = ntwrkCre
                    mysmtpClient.Send(mailMsg)
                End Using
                e.Result = True

            End If
        Catch ex As Exception

            ' Any failure, such as a bad address, an unreadable attachment or a refused send,
            ' shows this message, preferring the inner exception's text when there is one.
            ' e.Result stays unset, so the status bar also reports failure.
            Dim _message As New StringBuilder
            _message.Append("Une erreur est survenue lors de l'envoi du message")
            _message.AppendLine()
            _message.AppendLine()
            _message.Append("Message d'erreur retourné : " + If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            _message.AppendLine()
            _message.AppendLine()
            _message.Append("Note : le logiciel utilise le port 587, vérifier que ce n° de port 587 est bien ouvert sur votre firewall")
            _message.AppendLine()
            _message.AppendLine()
            _message.Append("Si vous n'arrivez pas à résoudre le problème, vous pouvez également envoyer votre demande avec votre logiciel d'envoi d'email classique à l'adresse ""contact@editeur-logiciel.example"" ")
            MessageBox.Show(_message.ToString, "Echec envoi du message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Disposing the message also releases its attachments, so the attached file is freed
            ' whether or not the send succeeded.
            If mailMsg IsNot Nothing Then
                mailMsg.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the send. It counts as success only with no error, no
    ''' cancellation and a Result of True. It then starts the delay worker that later clears the
    ''' status bar.
    ''' </summary>
    Private Sub BgwRunWorkerCompletedBugTrackingSendMail(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        StatutBarreProgressBar.Value = 100
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing AndAlso CBool(e.Result) Then
            ToolStripStatusLabel.Text = "Message transmis avec succès   "
        Else
            ToolStripStatusLabel.Text = "Echec envoi du message   "
        End If
        ' The same remove-then-add pattern as in EnvoiBugTracking, so the delay handlers stay
        ' attached once.
        RemoveHandler BackgroundWorkerMDI2.DoWork, AddressOf BgwDoWorkSimulBugTrackingSendMail2
        RemoveHandler BackgroundWorkerMDI2.RunWorkerCompleted, AddressOf BgwRunWorkerCompletedBugTrackingSendMail2
        AddHandler BackgroundWorkerMDI2.DoWork, AddressOf BgwDoWorkSimulBugTrackingSendMail2
        AddHandler BackgroundWorkerMDI2.RunWorkerCompleted, AddressOf BgwRunWorkerCompletedBugTrackingSendMail2
        ' If an earlier delay is still running, no new one starts. The earlier one then clears the
        ' status bar, so the new result may disappear before 100 seconds have passed.
        If Not BackgroundWorkerMDI2.IsBusy Then
            BackgroundWorkerMDI2.RunWorkerAsync(Nothing)
        End If
    End Sub
    Private Sub BgwDoWorkSimulBugTrackingSendMail2(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' 100000 ms, so the result text stays in the status bar for 100 seconds before the reset
        ' below.
        System.Threading.Thread.Sleep(100000)
    End Sub

    Private Sub BgwRunWorkerCompletedBugTrackingSendMail2(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Puts the status bar back to its idle state: default text, bar at 0 and hidden.
        ToolStripStatusLabel.Text = "Etat"
        StatutBarreProgressBar.Value = 0
        StatutBarreProgressBar.Visible = False
    End Sub
    ''' <summary>
    ''' Adds one step of the start-up (its motif, a count such as the trial launches left, and an
    ''' optional text) to the report sent by EnvoiShadowMail.
    ''' </summary>
    Private Sub CompleteShadowRapport(ByVal _motif As motifEnvoiMailEnum, ByVal _nombre As Integer, ByVal _complement As String)
        ' Each call appends one HTML line to m_ShawdowRapport. For example, a motif M, count 3 and
        ' text "ok" add "<br/>" followed by the current date, " : M (3) ok".
        m_ShawdowRapport &= "<br/>" & Date.Now.ToString() & " : " & _motif.ToString() & " (" & _nombre & ") " & _complement
    End Sub

    ''' <summary>
    ''' Sends the start-up report to the support address in the background, through the same SMTP
    ''' servers as EnvoiBugTracking. A report that cannot be sent is dropped without a message.
    ''' </summary>
    Public Sub EnvoiShadowMail(ByVal _rapport As String)
        ' While a report is still being sent, a new one is dropped rather than queued.
        If Not BackgroundWorkerShadowEmail.IsBusy Then
            BackgroundWorkerShadowEmail.RunWorkerAsync(_rapport)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same two-server order as the support mail, but with no attachment, status bar or
    ''' message box. The subject carries the registered user id when one is known. An exception only
    ''' stores its text in strRapportErreurEnvoiBugTracking; if neither port answers, nothing is
    ''' sent and nothing is recorded.
    ''' </summary>
    Private Sub BackgroundWorkerShadowEmail_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerShadowEmail.DoWork
        Dim helper As New ServeurSmtp
        Try
            Dim mailMsg As New MailMessage()
            mailMsg.To.Add(New MailAddress("contact@editeur-logiciel.example"))
            mailMsg.Subject = "[Rapport LocaPlanning]" & If(Me.m_CurrentUserRegisterTmp IsNot Nothing, " - user : " & Me.m_CurrentUserRegisterTmp.IdUserRegister, "")
            mailMsg.IsBodyHtml = True
            mailMsg.Body = CStr(e.Argument)

            If TestOuverturePort(helper.SmtpHost, CInt(helper.SmtpPort)) Then
                mailMsg.From = New MailAddress(helper.SmtpLogin)
                Using mysmtpClient As New SmtpClient(helper.SmtpHost, CInt(helper.SmtpPort))
                    mysmtpClient.EnableSsl = True
                    mysmtpClient.Credentials = New System.Net.NetworkCredential(helper.SmtpLogin, helper.SmtpPassword)
                    mysmtpClient.Send(mailMsg)
                End Using
            ElseIf TestOuverturePort(helper.SmtpHost_2, CInt(helper.SmtpPort_2)) Then
                mailMsg.From = New MailAddress(helper.SmtpLogin_2)
                Using mysmtpClient As New SmtpClient(helper.SmtpHost_2, CInt(helper.SmtpPort_2))
                    mysmtpClient.EnableSsl = True
                    mysmtpClient.Credentials = New System.Net.NetworkCredential(helper.SmtpLogin_2, helper.SmtpPassword_2)
                    mysmtpClient.Send(mailMsg)
                End Using
            End If
        Catch ex As Exception
            strRapportErreurEnvoiBugTracking = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user view and enter the licence in a modal dialog, saving the installer parameters
    ''' on OK. The licence button's visibility is recomputed afterwards whether the dialog was
    ''' confirmed or not.
    ''' </summary>
    Public Sub GereInfoLicenceDepuisMDI()
        Try

            Dim ctrlKey As New CtrlSaisieKey
            ctrlKey.AppContext = Me.AppContext
            Dim cInstallerParam As CoreStd.InstallerParam = Me.m_svcInstaller.GetInstallerParam(1)
            ctrlKey.CurrentInstallerParam = cInstallerParam
            ctrlKey.PerformLoad()
            ctrlKey.ShowLicence()
            Dim frmCKey As New FrmContainer(ctrlKey)
            If frmCKey.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ctrlKey.updateLicence()
                ' The parameters are saved only if the control still holds a record after
                ' updateLicence.
                If ctrlKey.CurrentInstallerParam IsNot Nothing Then
                    Me.m_svcInstaller.UpdateInstallerParam(ctrlKey.CurrentInstallerParam)
                End If
            End If
            ' The button is hidden when GetAutaurisationPro returns True and shown for any other
            ' result, so the licence entry stays reachable until then.
            If Me.m_svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister) = True Then
                Me.ToolStripButtonLicence.Visible = False
            Else

                Me.ToolStripButtonLicence.Visible = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    Private Sub ToolStripButtonLicence_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonLicence.Click
        GereInfoLicenceDepuisMDI()
    End Sub

    Public Sub AfficheDemandeLicence()
        ' A licence request goes through the support-mail form, the same one the support button
        ' opens.
        ToolStripButtonSuivi_Click(Me, EventArgs.Empty)

    End Sub

    Private Sub ToolStripButtonSearch_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonSearch.Click
        GereRechercheDepuisMDI()
    End Sub
    ''' <summary>
    ''' Shows the search screen in a WPF window and waits for it. PushFrame runs a nested message
    ''' loop, so this method blocks while the UI keeps processing input. The loop ends when the
    ''' window's Closed handler sets Continue to False, and only then does the method return.
    ''' </summary>
    Private Sub GereRechercheDepuisMDI()
        Dim ctrl As New CtrlRecherche()
        ctrl.AppContext = m_AppContext
        ctrl.PerformLoad()
        Dim ecran As WpfContainer
        ecran = New WpfContainer(ctrl)
        Dim frame As New System.Windows.Threading.DispatcherFrame()
        AddHandler ecran.Closed, Sub(s As Object, a As EventArgs) frame.Continue = False
        ecran.Show()
        System.Windows.Threading.Dispatcher.PushFrame(frame)

    End Sub
    Private Sub ToolStripButtonStock_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonStock.Click
        GereStockDepuisMDI()
    End Sub
    ''' <summary>
    ''' Shows the stock-state screen fixed at 950x500 (also its minimum) in a WPF window, without
    ''' waiting for it to close.
    ''' </summary>
    Public Sub GereStockDepuisMDI()
        Dim ctrl As New CtrlEtatStock()
        ctrl.AppContext = m_AppContext
        ctrl.PerformLoad()
        ctrl.ShowEtatStock()

        ctrl.MinWidth = 950
        ctrl.MinHeight = 500
        ctrl.Width = 950
        ctrl.Height = 500

        Dim ecran As New WpfContainer(ctrl)
        ecran.Show()
    End Sub

End Class
