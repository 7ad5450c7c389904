' Runs the context-menu actions of the planning control for the rental event whose id is held in
' m_IdEventSelected. Each handler first hides the event tooltip shown over PictureBoxCal1Vierge,
' and most then check a user right through m_UserDroitHelper with m_AppContext before doing
' anything else. Location edits (linked rental, update, closing, isolating, deletion) go through
' AddOrUpdateEventSelected or SupprimeEventSelected, with an OperationMenuEnum code that says
' which change to make. Document actions build a MasterContratLocation from the selected event id.
' They then pass it to the contract printing options, the 2018 contract report, the invoice, quote
' or credit-note editor, or the payment screen.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.Printing

Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged



    ''' <summary>
    ''' Asks for a new location linked to the selected event. It requires CanCreateEvt; without it
    ''' only the insufficient-rights message is shown and nothing is changed.
    ''' </summary>
    Private Sub LocationLieeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AjouterLocationLieeToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) Then
            ' The OperationMenuEnum value is what tells AddOrUpdateEventSelected to create a
            ' linked location rather than update the selected one.
            AddOrUpdateEventSelected(m_IdEventSelected, OperationMenuEnum.CreateLocationLiee)
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
        End If
    End Sub

    ''' <summary>
    ''' Updating a location is gated on CanCreateEvt, the same right used for linking, closing and
    ''' isolating, not on a separate update right.
    ''' </summary>
    Protected Sub ModifierLocationToolStripMenu_Click(sender As System.Object, e As System.EventArgs) Handles ModifierLocationToolStripMenu.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) Then
            AddOrUpdateEventSelected(m_IdEventSelected, OperationMenuEnum.UpdateLocation)
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
        End If

    End Sub

    ''' <summary>
    ''' Deletion is the only location action here gated on CanDeleteEvt; the selected id is handed
    ''' to SupprimeEventSelected unchanged.
    ''' </summary>
    Protected Sub SupprimerLocationToolStripMenu_Click(sender As System.Object, e As System.EventArgs) Handles SupprimerLocationToolStripMenu.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanDeleteEvt, m_AppContext) Then
            SupprimeEventSelected(m_IdEventSelected)
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanDeleteEvt))
        End If

    End Sub

    Protected Sub LivraisonToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        Dim ID As Integer = m_IdEventSelected

    End Sub

    ''' <summary>
    ''' The confirmation comes before the rights check, so cancelling ends the handler without
    ''' checking rights. Confirming without CanCreateEvt still ends in the rights message. The
    ''' prompt describes the CloturerLocation operation as stopping the automatic extension of the
    ''' location.
    ''' </summary>
    Private Sub CloturerLaLocationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloturerLaLocationToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If MessageBox.Show("Etes-vous certain de vouloir stopper la prolongation automatique de cette location ?", "Stopper prolongation automatique", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) Then
                AddOrUpdateEventSelected(m_IdEventSelected, OperationMenuEnum.CloturerLocation)
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same confirm-then-check order as the closing handler. The prompt describes IsoleLocationLiee
    ''' as detaching this location from every location it is linked to.
    ''' </summary>
    Private Sub IsolerLaLocationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IsolerLaLocationToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If MessageBox.Show("Etes-vous certain de vouloir isoler cette location (cette location ne sera plus liée à aucune location) ?", "Isolation location", MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateEvt, m_AppContext) Then
                AddOrUpdateEventSelected(m_IdEventSelected, OperationMenuEnum.IsoleLocationLiee)
            Else
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateEvt))
            End If
        End If

    End Sub

    Protected Sub AlarmeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AjouterAlarmeToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

    End Sub

    ''' <summary>
    ''' Prints a location contract through the printing-options dialog. The flow is: rights check,
    ''' master contract built from the event, options prefilled from the master location, modal
    ''' dialog, then a 3-block or 1-block document depending on the model chosen.
    ''' </summary>
    Private Sub CreerContratLocationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreerContratLocationToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        ' Unlike the 2018 contract handler below, a missing CanPrintContrat right shows the rights
        ' message before leaving.
        If Not m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanPrintContrat, m_AppContext) Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanPrintContrat))
            Exit Sub
        End If

        ' An id of zero or below is treated as no selection, and the handler ends without any
        ' message.
        If m_IdEventSelected <= 0 Then
            Exit Sub
        End If

        Dim masterContratLoc As MasterContratLocation
        Dim contratLoc As ContratLocation

        Dim facturationHelper As FacturationHelper
        facturationHelper = New FacturationHelper
        ' The helper is given the application context before its Create methods are called.
        facturationHelper.AppContext = Me.AppContext

        ' A Nothing master contract ends the handler quietly; there is no user message for this
        ' case.
        masterContratLoc = facturationHelper.CreateMasterContratLocation(m_IdEventSelected)
        If masterContratLoc Is Nothing Then
            Exit Sub
        End If
        masterContratLoc.AppContext = Me.AppContext

        ' A single-event contract is built as well; only its Location is used below, to decide
        ' whether the dialog is shown.
        contratLoc = facturationHelper.CreateContratLocation(m_IdEventSelected)
        contratLoc.AppContext = Me.AppContext

        Dim MasterLocation As MasterLocation = Nothing
        ' The master location is optional here. Without one, or when the location has no positive
        ' IdMasterLocation, the dialog prefill below is skipped.
        Dim location = m_svcLocation.GetLocationByIdEvt(m_IdEventSelected)
        If (location IsNot Nothing AndAlso location.IdMasterLocation > 0) Then
            MasterLocation = m_svcMasterLocation.GetMasterLocationByIdMaster(location.IdMasterLocation)
        End If


        ' The dialog opens only when the generated contract points at an event with a positive
        ' IdEvenement.
        If contratLoc.Location IsNot Nothing AndAlso contratLoc.Location.IdEvenement > 0 Then


            Dim ctrlOptionsPrinting As CtrlOptionsPrinting
            ctrlOptionsPrinting = New CtrlOptionsPrinting
            ctrlOptionsPrinting.AppContext = Me.AppContext
            ctrlOptionsPrinting.AutorisePro = m_AutorisationPro

            ' Prefills the dialog from the contract settings stored on the master location:
            ' remark, forced day quantity, date, numbering mode and number.
            If MasterLocation IsNot Nothing Then
                ctrlOptionsPrinting.RemarqueFromNewContrat = MasterLocation.ContratLoc_Remarque

                ctrlOptionsPrinting.ForceQtyJourLoc1 = MasterLocation.ContratLoc_ForcerQtyJourLoc1

                ctrlOptionsPrinting.DateContrat = MasterLocation.ContratLoc_Date
                ctrlOptionsPrinting.ModeNumerotationContrat = MasterLocation.ContratLoc_ModeNumerotation
                ctrlOptionsPrinting.NumeroContrat = MasterLocation.ContratLoc_Numero
            End If

            ' performLoad is called after every prefill property has been assigned.
            ctrlOptionsPrinting.performLoad()

            Dim frmC As FrmContainer
            frmC = New FrmContainer(ctrlOptionsPrinting)
            ' Cancelling the dialog discards everything. On OK, updateOptionsPrinting is called
            ' before CurrentModeleOptionsPrinting is read.
            If frmC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ctrlOptionsPrinting.updateOptionsPrinting()

                Dim ContratLocPrinting As MasterContratLoc3BlocSimplifierPrinting
                Dim PrintableContrat As MasterContratLoc3BlocSimplifierPrinting

                If ctrlOptionsPrinting.CurrentModeleOptionsPrinting IsNot Nothing Then
                    If ctrlOptionsPrinting.CurrentModeleOptionsPrinting.OptionsPrintingConfig IsNot Nothing Then
                        ' The document model chosen in the dialog picks the layout. Only the
                        ' 3-block and 1-block master contract models produce a document; any other
                        ' value does nothing.
                        Select Case ctrlOptionsPrinting.CurrentModeleOptionsPrinting.OptionsPrintingConfig.ModeleDocument

                            Case ModeleDocPrintingEnum.MasterContratLocation3Blocs
                                PrintableContrat = New MasterContratLoc3BlocSimplifierPrinting()
                                PrintableContrat.createDocumentAImprimer(masterContratLoc, ctrlOptionsPrinting.CurrentModeleOptionsPrinting.OptionsPrintingConfig)

                            Case ModeleDocPrintingEnum.MasterContratLocation1Blocs
                                ContratLocPrinting = New MasterContratLoc1BlocSimplifierPrinting
                                ContratLocPrinting.createDocumentAImprimer(masterContratLoc, ctrlOptionsPrinting.CurrentModeleOptionsPrinting.OptionsPrintingConfig)

                        End Select
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the 2018 contract report straight from the settings stored on the master location,
    ''' with no options dialog, while a modeless progress window is shown.
    ''' </summary>
    Private Sub CréerContratLocation2018ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CréerContratLocation2018ToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        ' A missing CanPrintContrat right returns silently here, with no rights message.
        If Not m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanPrintContrat, m_AppContext) Then
            Return
        End If

        If m_IdEventSelected <= 0 Then
            Return
        End If


        ' The progress bar runs from 0 to 10. This handler sets it to 2, 3, 5, 6 and 7, and
        ' AfficheRapport sets it to 9 and 10.
        Dim _ctrlProgress = New CtrlProgressBarSimple()
        'afficher la progress bar
        _ctrlProgress.ProgressBar1.Value = 0
        _ctrlProgress.ProgressBar1.Maximum = 10
        _ctrlProgress.TitreProgressBar = "Génération du contrat, merci de patienter..."
        _ctrlProgress.Label1.Text = ""
        _ctrlProgress.Label1.Visible = False
        _ctrlProgress.AfficheUniquementBoutonFermer = True

        ' The progress control is wrapped in a FrmContainer; later steps reach it again through
        ' frm.InnerControl cast back to CtrlProgressBarSimple.
        Dim frm = New FrmContainer(_ctrlProgress)
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.FormBorderStyle = FormBorderStyle.FixedDialog

        ' Shown modeless so the steps below run while it is visible. It is hidden only after the
        ' report is displayed. Every exit, including the earlier ones (no location, no master,
        ' no master contract), closes it.
        frm.Show()
        Try
        'recupère le control
        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2


        Dim sBuilder As System.Text.StringBuilder
        Dim rapportData As RapportData

        Dim contratLocHelper As ContratLocation2018Helper
        contratLocHelper = New ContratLocation2018Helper
        ' The contract helper gets the application context before CreateMasterContratLocation and
        ' PreparePrintableContratLoc are called on it.
        contratLocHelper.AppContext = AppContext

        Dim masterLocation As MasterLocation

        '(1) : On recupere le master location : info ( adresse, info UA )
        Dim location As Location
        ' Three conditions must hold before anything is generated: a location for the event, a
        ' positive IdMasterLocation on it, and a master location with a positive IdMasterLoc. If
        ' any one fails, control falls straight to the Finally block with no message.
        location = m_svcLocation.GetLocationByIdEvt(m_IdEventSelected)
        If location IsNot Nothing Then
            If location.IdMasterLocation > 0 Then
                masterLocation = m_svcMasterLocation.GetMasterLocationByIdMaster(location.IdMasterLocation)
                If masterLocation IsNot Nothing AndAlso masterLocation.IdMasterLoc > 0 Then
                    '(2):On creer le masterContratLocation       -->  qui contient la liste des contrats
                    Dim masterContratLoc As MasterContratLocation
                    ' Unlike the printing handler above, the master contract here comes from
                    ' ContratLocation2018Helper rather than FacturationHelper.
                    masterContratLoc = contratLocHelper.CreateMasterContratLocation(m_IdEventSelected)

                    CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3

                    If masterContratLoc IsNot Nothing Then

                        ' Every printing option is filled field by field from the master location
                        ' or the application context; no dialog input is involved.
                        Dim opPrintingConfig = New OptionsPrinting()

                        'info agence
                        opPrintingConfig.CoordonneesAgence = masterLocation.ContratLoc_CoordonneesAgence
                        opPrintingConfig.CoordonneesClient = masterLocation.ContratLoc_CoordonneesClient

                        'Remarque libre
                        opPrintingConfig.RemarqueLibre = masterLocation.ContratLoc_Remarque

                        ' The billing day start and end hours and the pro authorization come from
                        ' the application context, not from the master location.
                        opPrintingConfig.HeureDebutFacturationJour = m_AppContext.HeureDebutJournee
                        opPrintingConfig.HeureFinFacturationJour = m_AppContext.HeureFinJournee
                        opPrintingConfig.AutorisationPro = m_AppContext.CurrentUserRegister.AutorisationPro_OK

                        opPrintingConfig.TitreContrat = masterLocation.ContratLoc_Titre

                        opPrintingConfig.ContratLoc_Date = masterLocation.ContratLoc_Date

                        opPrintingConfig.AfficherTarif = masterLocation.ContratLoc_AfficherTarif

                        opPrintingConfig.BlocObservationTitreSignature1 = masterLocation.ContratLoc_PiedTitre1
                        opPrintingConfig.BlocObservationTitreSignature2 = masterLocation.ContratLoc_PiedTitre2
                        opPrintingConfig.BlocObservationTitreSignature3 = masterLocation.ContratLoc_PiedTitre3
                        opPrintingConfig.BlocObservationTitreSignature4 = masterLocation.ContratLoc_PiedTitre4

                        opPrintingConfig.RemarqueLibre = masterLocation.ContratLoc_Remarque

                        'Option de regroupement lignes de livraison
                        opPrintingConfig.RegrouperLigneLivraison = masterLocation.ContratLoc_RegroupeLignesLivraison

                        opPrintingConfig.AfficherPageCG = masterLocation.ContratLoc_AfficherPageCG

                        ' All seven weekdays are marked as billable, whatever the master location
                        ' holds.
                        opPrintingConfig.LundiEstAFacturer = True
                        opPrintingConfig.MardiEstAFacturer = True
                        opPrintingConfig.MercrediEstAFacturer = True
                        opPrintingConfig.JeudiEstAFacturer = True
                        opPrintingConfig.VendrediEstAFacturer = True
                        opPrintingConfig.SamediEstAFacturer = True
                        opPrintingConfig.DimancheEstAFacturer = True

                        opPrintingConfig.LibelleAssurance = m_AppContext.LibelleAssurance

                        'mode numerotation contrat
                        '---Numero contrat-------------------
                        Dim _ArticleList As ArticleComptableList

                        ' Sets the contract number. Manuelle uses the stored number, Auto uses the
                        ' master id as text (IdMasterLoc 42 gives "42"), and PasDeNumero gives an
                        ' empty string. Any other mode leaves NumContrat as the new
                        ' OptionsPrinting holds it.
                        Select Case masterLocation.ContratLoc_ModeNumerotation
                            Case ModeNumerotationContratEnum.Manuelle
                                opPrintingConfig.NumContrat = masterLocation.ContratLoc_Numero

                            Case ModeNumerotationContratEnum.Auto
                                opPrintingConfig.NumContrat = masterLocation.IdMasterLoc.ToString()

                            Case ModeNumerotationContratEnum.PasDeNumero

                                opPrintingConfig.NumContrat = String.Empty
                        End Select

                        ' Copies the LLD rent type only for the three listed values. For any other
                        ' value, LLD_TypeLoyerFacturer keeps what the new OptionsPrinting holds.
                        Select Case masterLocation.ContratLoc_TypeLoyerLLD
                            Case EnumTypeTotalTarification.LLD_1erLoyer
                                opPrintingConfig.LLD_TypeLoyerFacturer =
                                    EnumTypeTotalTarification.LLD_1erLoyer
                            Case EnumTypeTotalTarification.LLD_LoyerSuivant
                                opPrintingConfig.LLD_TypeLoyerFacturer =
                                    EnumTypeTotalTarification.LLD_LoyerSuivant

                            Case EnumTypeTotalTarification.Total_LLD
                                opPrintingConfig.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.Total_LLD

                        End Select

                        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

                        Dim svcArticle As IServiceFacture2018
                        ' A fresh invoice service is created for each run and used only to read
                        ' the accounting article list.
                        svcArticle = ServiceFactory.CreateServiceFacture2018()

                        _ArticleList = svcArticle.GetArticleComptableList(True)

                        ' The articles used for location, delivery and insurance lines are set
                        ' only when the list is non-empty. For an empty or Nothing list, those
                        ' three options stay unset.
                        If _ArticleList IsNot Nothing AndAlso _ArticleList.Count > 0 Then
                            opPrintingConfig.ArticleForLigneLoc = _ArticleList.GetArticleForGenerateFactLignes_Location()
                            opPrintingConfig.ArticleForLigneLivr = _ArticleList.GetArticleForGenerateFactLignes_Livraison()
                            opPrintingConfig.ArticleForLigneAssur = _ArticleList.GetArticleForGenerateFactLignes_Assurance()
                        End If

                        'Titre du contrat,sous-titre, date
                        sBuilder = New System.Text.StringBuilder()
                        ' PreparePrintableContratLoc takes the master contract, the new
                        ' StringBuilder, 0 and the options, and returns the report data.
                        rapportData = contratLocHelper.PreparePrintableContratLoc(masterContratLoc, sBuilder, 0, opPrintingConfig)

                        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                        ' After preparation, the report header is overwritten from the options:
                        ' number, title, date, a fixed "Date" label, the four signature-block
                        ' titles and the free remark.
                        rapportData.NumMasterContratLocation = opPrintingConfig.NumContrat
                        rapportData.Titre = opPrintingConfig.TitreContrat
                        rapportData.DateDocument = opPrintingConfig.ContratLoc_Date
                        rapportData.LibelleDateFacture = "Date"

                        rapportData.TabPiedPageTitre1 = opPrintingConfig.BlocObservationTitreSignature1
                        rapportData.TabPiedPageTitre2 = opPrintingConfig.BlocObservationTitreSignature2
                        rapportData.TabPiedPageTitre3 = opPrintingConfig.BlocObservationTitreSignature3
                        rapportData.TabPiedPageTitre4 = opPrintingConfig.BlocObservationTitreSignature4

                        rapportData.RemarqueContatLocation = opPrintingConfig.RemarqueLibre

                        'Affiche le rapport rdata
                        CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7

                        ' The progress control is passed along so AfficheRapport can advance it to
                        ' 9 and 10.
                        AfficheRapport(rapportData, frm.InnerControl)
                        ' The progress window is hidden only once AfficheRapport has returned.
                        frm.Hide()

                    End If


                End If

            End If

        End If
        Finally
            frm.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the report window 700 pixels wide, with a height of the primary screen's working area
    ''' minus 50 (a 1040-pixel working area gives 990). _barr must be a CtrlProgressBarSimple,
    ''' otherwise the CType casts throw InvalidCastException.
    ''' </summary>
    Private Sub AfficheRapport(rdata As RapportData, _barr As Control)


        Dim rScreen As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim frmRapport As FrmRapportContainer
        frmRapport = New FrmRapportContainer
        frmRapport.Width = 700
        frmRapport.Height = rScreen.Height - 50
        frmRapport.StartPosition = FormStartPosition.CenterScreen
        frmRapport.Text = rdata.Titre

        ' The bar is at 9 while frmRapport.AfficheRapport runs and moves to 10 only after that
        ' call returns.
        CType(_barr, CtrlProgressBarSimple).ProgressBar1.Value = 9
        frmRapport.AfficheRapport(rdata)
        CType(_barr, CtrlProgressBarSimple).ProgressBar1.Value = 10
    End Sub

    ''' <summary>
    ''' Opens the manual invoice-line editor for the selected event. It requires
    ''' CanFactLigneFactureManuelle; without it the rights message is shown and the handler returns.
    ''' </summary>
    Private Sub AjouterLigneContratManuelle_Click(sender As System.Object, e As System.EventArgs) Handles AjouterLigneContratManuelle.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)


        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFactLigneFactureManuelle, m_AppContext) = False Then
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFactLigneFactureManuelle))
            Return
        End If

        ' Any exception raised while building or showing the editor is reported as a message box
        ' containing only the exception message.
        Try
            ' With no selection (id of zero or below), nothing opens and nothing is shown.
            If m_IdEventSelected > 0 Then
                Dim ctrlA As CtrlLignesComplementFacture
                ctrlA = New CtrlLignesComplementFacture
                ctrlA.TitreFormulaire = "Gestion lignes factures manuelles ..."
                ' The event number goes into the control's txtNumEvt text box as a string and is
                ' filled before ShowLigneComplementFactures is called.
                ctrlA.txtNumEvt.Text = m_IdEventSelected.ToString()
                ctrlA.ShowLigneComplementFactures()
                Dim frmC As FrmContainer
                frmC = New FrmContainer(ctrlA)
                ' The editor is modal, so the handler waits for it to close.
                frmC.ShowDialog()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the WPF invoice editor prefilled from the location contract. The quote and credit-note
    ''' handlers below follow the same steps and differ only in TypeFacture and the window title.
    ''' </summary>
    Private Sub CreerFactureToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreerFactureToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If m_IdEventSelected > 0 Then

                Dim svcFacture As ServiceStd.IServiceFacture2018
                Dim facturationHelper As FacturationHelper
                Dim contratLocHelper As Facture2018Helper

                ' svcFacture is created but not used by the rest of this handler.
                svcFacture = ServiceFactory.CreateServiceFacture2018()

                facturationHelper = New FacturationHelper()
                contratLocHelper = New Facture2018Helper()
                ' Both helpers receive m_AppContext before any generation call.
                facturationHelper.AppContext = m_AppContext
                contratLocHelper.AppContext = m_AppContext

                Dim masterContratLoc As MasterContratLocation
                ' If no master contract is built, the handler ends with no message and no editor.
                masterContratLoc = facturationHelper.CreateMasterContratLocation(m_IdEventSelected)

                If masterContratLoc IsNot Nothing Then
                    masterContratLoc.AppContext = Me.AppContext

                    Dim lstLignesFacture As FactLigne2018List
                    Dim entFacture As FactEntete2018
                    Dim pdFacture As FactPied2018

                    'generer ligne de facture depuis le contrat de location
                    lstLignesFacture = contratLocHelper.GenereFactLigneFromContratLoc(masterContratLoc.NumMasterContrat)
                    ' Invoice lines are generated from the master contract number alone, while the
                    ' header and footer are generated from the whole master contract object.
                    entFacture = contratLocHelper.GenereEnteteFromContratLoc(masterContratLoc)
                    pdFacture = contratLocHelper.GenerePiedFromContratLoc(masterContratLoc)

                    ' An empty or Nothing line list only triggers an information message; the
                    ' editor still opens with whatever header, lines and footer were generated.
                    If lstLignesFacture Is Nothing OrElse lstLignesFacture.Count = 0 Then
                        Dim sBuilder As System.Text.StringBuilder
                        sBuilder = New System.Text.StringBuilder
                        sBuilder.AppendLine("Contrat de location non généré ou inexistant.")
                        sBuilder.AppendLine("Certaines informations n'ont pas pu être générées automatiquement")

                        MessageBox.Show(sBuilder.ToString(), "Contrat location non généré", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                    Dim ctrlFactureWpf As CtrlFactureWpf
                    ctrlFactureWpf = New CtrlFactureWpf
                    ctrlFactureWpf.Properties.AffichageBoutonFermer = True
                    ctrlFactureWpf.TypeFacture = FactureTypeEnum.Facture
                    ctrlFactureWpf.TitreFormulaire = "Facture..."
                    ctrlFactureWpf.EnteteFactureFromContratLoc = entFacture
                    ctrlFactureWpf.LstLigneFactureFromContratLoc = lstLignesFacture
                    ctrlFactureWpf.PiedFactureFromContratLoc = pdFacture
                    ctrlFactureWpf.AppContext = m_AppContext
                    ' PerformLoad is called after the type, title, prefilled header, lines, footer
                    ' and context have all been assigned.
                    ctrlFactureWpf.PerformLoad()


                    ' The editor is shown modeless with Show, so this handler returns at once
                    ' while the window stays open. Its minimum size is 1280 by 850.
                    Dim frmC As New FrmContainerWpf(ctrlFactureWpf, True)
                    frmC.MinimumSize = New Drawing.Size(1280, 850)
                    frmC.Show()

                End If
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If
    End Sub

    ''' <summary>
    ''' Records a payment against the invoices already issued for the selected location's master
    ''' contract. It requires CanFact.
    ''' </summary>
    Private Sub AjouterReglementToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AjouterReglementToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If m_IdEventSelected > 0 Then
                Dim svcFacture As ServiceStd.IServiceFacture2018
                Dim facturationHelper As FacturationHelper
                Dim contratLocHelper As Facture2018Helper

                svcFacture = ServiceFactory.CreateServiceFacture2018()
                facturationHelper = New FacturationHelper()
                contratLocHelper = New Facture2018Helper()
                facturationHelper.AppContext = m_AppContext
                contratLocHelper.AppContext = m_AppContext

                Dim masterContratLoc As MasterContratLocation
                masterContratLoc = facturationHelper.CreateMasterContratLocation(m_IdEventSelected)

                ' A payment needs a master contract with a positive NumMasterContrat; otherwise
                ' the handler ends silently.
                If masterContratLoc IsNot Nothing AndAlso masterContratLoc.NumMasterContrat > 0 Then
                    Dim lstFactureEnteteLiee As FactEntete2018List

                    Dim enteteFilter As FactEntete2018Filtre
                    enteteFilter = New FactEntete2018Filtre()
                    ' Invoice headers are looked up by IdMasterEvt equal to the master contract
                    ' number. This is the link between a rental and its invoices.
                    enteteFilter.IdMasterEvt = masterContratLoc.NumMasterContrat

                    lstFactureEnteteLiee = svcFacture.GetFactEntete2018ListByFiltre(enteteFilter)

                    ' With no matching invoice, no payment screen opens and the user is told that
                    ' a payment cannot be entered.
                    If lstFactureEnteteLiee IsNot Nothing AndAlso lstFactureEnteteLiee.Count > 0 Then

                        Dim ctrlReglement As CtrlReglement
                        ctrlReglement = New CtrlReglement


                        ctrlReglement.AppContext = m_AppContext
                        ' The payment control receives the linked invoice headers before
                        ' PerformLoad, so it loads with them.
                        ctrlReglement.LstFactEnteteLiee = lstFactureEnteteLiee
                        ctrlReglement.PerformLoad()

                        Dim frmC As FrmContainer
                        frmC = New FrmContainer(ctrlReglement)
                        ' The payment is saved only on OK: updateReglement runs first, then
                        ' CurrentReglement is inserted through the invoice service. Cancelling
                        ' saves nothing.
                        If frmC.ShowDialog() = DialogResult.OK Then
                            ctrlReglement.updateReglement()
                            svcFacture.InsertReglement(ctrlReglement.CurrentReglement)
                        End If

                    Else
                        MessageBox.Show("Aucune facture générée pour cette location : Impossible de saisir un règlement")
                    End If
                End If
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If

    End Sub

    ''' <summary>
    ''' Same flow as invoice creation, but opens the editor as a quote (Devis) with the "Devis..."
    ''' title.
    ''' </summary>
    Private Sub CreerDevisToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreerDevisToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If m_IdEventSelected > 0 Then

                Dim svcFacture As ServiceStd.IServiceFacture2018
                Dim facturationHelper As FacturationHelper
                Dim contratLocHelper As Facture2018Helper

                svcFacture = ServiceFactory.CreateServiceFacture2018()

                facturationHelper = New FacturationHelper()
                contratLocHelper = New Facture2018Helper()
                facturationHelper.AppContext = m_AppContext
                contratLocHelper.AppContext = m_AppContext

                Dim masterContratLoc As MasterContratLocation
                ' If no master contract is built, nothing opens.
                masterContratLoc = facturationHelper.CreateMasterContratLocation(m_IdEventSelected)

                If masterContratLoc IsNot Nothing Then
                    masterContratLoc.AppContext = Me.AppContext

                    Dim lstLignesFacture As FactLigne2018List
                    Dim entFacture As FactEntete2018
                    Dim pdFacture As FactPied2018

                    'generer ligne de facture depuis le contrat de location
                    lstLignesFacture = contratLocHelper.GenereFactLigneFromContratLoc(masterContratLoc.NumMasterContrat)
                    entFacture = contratLocHelper.GenereEnteteFromContratLoc(masterContratLoc)
                    pdFacture = contratLocHelper.GenerePiedFromContratLoc(masterContratLoc)

                    ' As for invoices, an empty line list only warns; the quote editor still
                    ' opens.
                    If lstLignesFacture Is Nothing OrElse lstLignesFacture.Count = 0 Then
                        Dim sBuilder As System.Text.StringBuilder
                        sBuilder = New System.Text.StringBuilder
                        sBuilder.AppendLine("Contrat de location non généré ou inexistant.")
                        sBuilder.AppendLine("Certaines informations n'ont pas pu être générées automatiquement")

                        MessageBox.Show(sBuilder.ToString(), "Contrat location non généré", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                    Dim ctrlFactureWpf As CtrlFactureWpf
                    ctrlFactureWpf = New CtrlFactureWpf
                    ctrlFactureWpf.Properties.AffichageBoutonFermer = True

                    ' TypeFacture is the only setting that makes this editor a quote rather than
                    ' an invoice or a credit note.
                    ctrlFactureWpf.TypeFacture = FactureTypeEnum.Devis
                    ctrlFactureWpf.TitreFormulaire = "Devis..."
                    ctrlFactureWpf.EnteteFactureFromContratLoc = entFacture
                    ctrlFactureWpf.LstLigneFactureFromContratLoc = lstLignesFacture
                    ctrlFactureWpf.PiedFactureFromContratLoc = pdFacture
                    ctrlFactureWpf.AppContext = m_AppContext
                    ctrlFactureWpf.PerformLoad()


                    ' Modeless, like the invoice editor, with the same 1280 by 850 minimum size.
                    Dim frmC As New FrmContainerWpf(ctrlFactureWpf, True)
                    frmC.MinimumSize = New Drawing.Size(1280, 850)
                    frmC.Show()

                End If
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If
    End Sub

    ''' <summary>
    ''' Same flow as invoice creation, but opens the editor as a credit note (Avoir) with the
    ''' "Avoir..." title.
    ''' </summary>
    Private Sub CreerAvoirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreerAvoirToolStripMenuItem.Click
        ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext) Then
            If m_IdEventSelected > 0 Then
                Dim svcFacture As ServiceStd.IServiceFacture2018
                Dim facturationHelper As FacturationHelper
                Dim contratLocHelper As Facture2018Helper

                svcFacture = ServiceFactory.CreateServiceFacture2018()

                facturationHelper = New FacturationHelper()
                contratLocHelper = New Facture2018Helper()
                facturationHelper.AppContext = m_AppContext
                contratLocHelper.AppContext = m_AppContext

                Dim masterContratLoc As MasterContratLocation
                ' If no master contract is built, nothing opens.
                masterContratLoc = facturationHelper.CreateMasterContratLocation(m_IdEventSelected)

                If masterContratLoc IsNot Nothing Then
                    masterContratLoc.AppContext = Me.AppContext

                    Dim lstLignesFacture As FactLigne2018List
                    Dim entFacture As FactEntete2018
                    Dim pdFacture As FactPied2018

                    'generer ligne de facture depuis le contrat de location
                    lstLignesFacture = contratLocHelper.GenereFactLigneFromContratLoc(masterContratLoc.NumMasterContrat)
                    entFacture = contratLocHelper.GenereEnteteFromContratLoc(masterContratLoc)
                    pdFacture = contratLocHelper.GenerePiedFromContratLoc(masterContratLoc)

                    ' As for invoices, an empty line list only warns; the credit-note editor still
                    ' opens.
                    If lstLignesFacture Is Nothing OrElse lstLignesFacture.Count = 0 Then
                        Dim sBuilder As System.Text.StringBuilder
                        sBuilder = New System.Text.StringBuilder
                        sBuilder.AppendLine("Contrat de location non généré ou inexistant.")
                        sBuilder.AppendLine("Certaines informations n'ont pas pu être générées automatiquement")

                        MessageBox.Show(sBuilder.ToString(), "Contrat location non généré", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                    Dim ctrlFactureWpf As CtrlFactureWpf
                    ctrlFactureWpf = New CtrlFactureWpf

                    ctrlFactureWpf.Properties.AffichageBoutonFermer = True
                    ' TypeFacture is the only setting that makes this editor a credit note rather
                    ' than an invoice or a quote.
                    ctrlFactureWpf.TypeFacture = FactureTypeEnum.Avoir
                    ctrlFactureWpf.TitreFormulaire = "Avoir..."
                    ctrlFactureWpf.EnteteFactureFromContratLoc = entFacture
                    ctrlFactureWpf.LstLigneFactureFromContratLoc = lstLignesFacture
                    ctrlFactureWpf.PiedFactureFromContratLoc = pdFacture
                    ctrlFactureWpf.AppContext = m_AppContext
                    ctrlFactureWpf.PerformLoad()

                    ' Modeless, like the invoice and quote editors, with the same minimum size.
                    Dim frmC As New FrmContainerWpf(ctrlFactureWpf, True)
                    frmC.MinimumSize = New Drawing.Size(1280, 850)
                    frmC.Show()

                End If
            End If
        Else
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact))
        End If
    End Sub

    ''' <summary>
    ''' Shows the delivery route for the selected event. It requires CanUpdateEvt.
    ''' </summary>
    Private Sub ItinéraireLivraisonToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ItineraireLivraisonToolStripMenuItem.Click
        ' The whole handler, rights check included, is inside a Try whose Catch shows the
        ' exception message.
        Try
            ToolTipBarreEvt.Hide(PictureBoxCal1Vierge)

            If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanUpdateEvt, m_AppContext) = False Then
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanUpdateEvt))
                Exit Sub
            End If

            ' With no selection (id of zero or below), nothing is shown.
            If m_IdEventSelected > 0 Then
                Dim livraisonEvt As Livraison
                livraisonEvt = Nothing

                ' The delivery data comes from CompleteInfosLivraisonEvtSelected. Nothing, or a
                ' result without a positive IdEvenement, ends the handler silently.
                livraisonEvt = CompleteInfosLivraisonEvtSelected(m_IdEventSelected)

                If livraisonEvt IsNot Nothing AndAlso livraisonEvt.IdEvenement > 0 Then
                    ' Any one non-empty field among city, postcode, latitude and longitude is
                    ' enough to show the route. Under Visual Basic string comparison a Nothing
                    ' string equals "", so unset fields count as empty. For example, empty city
                    ' and postcode with a latitude of "45.1" still calls AfficheItineraire.
                    If livraisonEvt.VilleLivraison <> "" Or livraisonEvt.CPLivraison <> "" OrElse (livraisonEvt.LatitudeLivraison <> "" Or livraisonEvt.LongitudeLivraison <> "") Then
                        AfficheItineraire(livraisonEvt)
                    Else
                        MessageBox.Show("Adresse de livraison non définie ou non trouvée")
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
