Partial Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PictureBoxCal1Vierge = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AfficherInfosRapideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.AjouterToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterLocationToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterLocationLieeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterAlarmeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifierToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifierLocationToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLocationToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLivraisonToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContratLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CréerContratLocation2018ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterLigneContratManuelle = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreerContratLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DevisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreerDevisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreerFactureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterReglementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreerAvoirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.IsolerLaLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloturerLaLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CarteGPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItineraireLivraisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanDestinationLivraisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblDescriptionEvenement = New System.Windows.Forms.Label()
        Me.btnShowDetailEvtPanneauMobile = New System.Windows.Forms.Button()
        Me.btnFermerPanneauMobile = New System.Windows.Forms.Button()
        Me.PictureBoxCal2Vierge = New System.Windows.Forms.PictureBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolTipInfoEvent = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.bgw_ProgressBarr = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AfficherDétailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FicheÉlémentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AfficherImagesPhotosElémentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AfficherPetiteAnnonceDeLélémentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmplacementElementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AfficherFichePrésentationÉlémentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTipBarreEvt = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBoxCal1Vierge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBoxCal2Vierge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.AutoScrollMinSize = New System.Drawing.Size(1000, 1000)
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBoxCal1Vierge)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.AutoScrollMinSize = New System.Drawing.Size(1000, 1000)
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDescriptionEvenement)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnShowDetailEvtPanneauMobile)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnFermerPanneauMobile)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBoxCal2Vierge)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(1147, 405)
        Me.SplitContainer1.SplitterDistance = 668
        Me.SplitContainer1.TabIndex = 0
        '
        'PictureBoxCal1Vierge
        '
        Me.PictureBoxCal1Vierge.BackColor = System.Drawing.Color.White
        Me.PictureBoxCal1Vierge.ContextMenuStrip = Me.ContextMenuStrip1
        Me.PictureBoxCal1Vierge.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxCal1Vierge.MinimumSize = New System.Drawing.Size(500, 500)
        Me.PictureBoxCal1Vierge.Name = "PictureBoxCal1Vierge"
        Me.PictureBoxCal1Vierge.Size = New System.Drawing.Size(1319, 2000)
        Me.PictureBoxCal1Vierge.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxCal1Vierge.TabIndex = 1
        Me.PictureBoxCal1Vierge.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AfficherInfosRapideToolStripMenuItem, Me.ToolStripSeparator12, Me.AjouterToolStripMenu, Me.ModifierToolStripMenu, Me.SupprimerToolStripMenu, Me.ToolStripSeparator1, Me.ContratLocationToolStripMenuItem, Me.DevisToolStripMenuItem, Me.FacturationToolStripMenuItem, Me.ToolStripSeparator10, Me.IsolerLaLocationToolStripMenuItem, Me.CloturerLaLocationToolStripMenuItem, Me.ToolStripSeparator3, Me.CarteGPSToolStripMenuItem, Me.ToolStripSeparator9, Me.ToolStripSeparator13})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(259, 260)
        '
        'AfficherInfosRapideToolStripMenuItem
        '
        Me.AfficherInfosRapideToolStripMenuItem.Name = "AfficherInfosRapideToolStripMenuItem"
        Me.AfficherInfosRapideToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.AfficherInfosRapideToolStripMenuItem.Text = "Infos évenement"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(255, 6)
        '
        'AjouterToolStripMenu
        '
        Me.AjouterToolStripMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjouterLocationToolStripMenu, Me.AjouterLocationLieeToolStripMenuItem, Me.AjouterAlarmeToolStripMenuItem})
        Me.AjouterToolStripMenu.Name = "AjouterToolStripMenu"
        Me.AjouterToolStripMenu.Size = New System.Drawing.Size(258, 22)
        Me.AjouterToolStripMenu.Text = "Ajouter"
        '
        'AjouterLocationToolStripMenu
        '
        Me.AjouterLocationToolStripMenu.Name = "AjouterLocationToolStripMenu"
        Me.AjouterLocationToolStripMenu.Size = New System.Drawing.Size(144, 22)
        Me.AjouterLocationToolStripMenu.Text = "Location"
        '
        'AjouterLocationLieeToolStripMenuItem
        '
        Me.AjouterLocationLieeToolStripMenuItem.Name = "AjouterLocationLieeToolStripMenuItem"
        Me.AjouterLocationLieeToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AjouterLocationLieeToolStripMenuItem.Text = "Location Liée"
        '
        'AjouterAlarmeToolStripMenuItem
        '
        Me.AjouterAlarmeToolStripMenuItem.Name = "AjouterAlarmeToolStripMenuItem"
        Me.AjouterAlarmeToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AjouterAlarmeToolStripMenuItem.Text = "Alarme"
        '
        'ModifierToolStripMenu
        '
        Me.ModifierToolStripMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifierLocationToolStripMenu})
        Me.ModifierToolStripMenu.Name = "ModifierToolStripMenu"
        Me.ModifierToolStripMenu.Size = New System.Drawing.Size(258, 22)
        Me.ModifierToolStripMenu.Text = "Modifier"
        '
        'ModifierLocationToolStripMenu
        '
        Me.ModifierLocationToolStripMenu.Name = "ModifierLocationToolStripMenu"
        Me.ModifierLocationToolStripMenu.Size = New System.Drawing.Size(120, 22)
        Me.ModifierLocationToolStripMenu.Text = "Location"
        '
        'SupprimerToolStripMenu
        '
        Me.SupprimerToolStripMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerLocationToolStripMenu, Me.SupprimerLivraisonToolStripMenu})
        Me.SupprimerToolStripMenu.Name = "SupprimerToolStripMenu"
        Me.SupprimerToolStripMenu.Size = New System.Drawing.Size(258, 22)
        Me.SupprimerToolStripMenu.Text = "Supprimer"
        '
        'SupprimerLocationToolStripMenu
        '
        Me.SupprimerLocationToolStripMenu.Name = "SupprimerLocationToolStripMenu"
        Me.SupprimerLocationToolStripMenu.Size = New System.Drawing.Size(121, 22)
        Me.SupprimerLocationToolStripMenu.Text = "Location"
        '
        'SupprimerLivraisonToolStripMenu
        '
        Me.SupprimerLivraisonToolStripMenu.Name = "SupprimerLivraisonToolStripMenu"
        Me.SupprimerLivraisonToolStripMenu.Size = New System.Drawing.Size(121, 22)
        Me.SupprimerLivraisonToolStripMenu.Text = "Livraison"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(255, 6)
        '
        'ContratLocationToolStripMenuItem
        '
        Me.ContratLocationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CréerContratLocation2018ToolStripMenuItem, Me.AjouterLigneContratManuelle, Me.CreerContratLocationToolStripMenuItem})
        Me.ContratLocationToolStripMenuItem.Name = "ContratLocationToolStripMenuItem"
        Me.ContratLocationToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.ContratLocationToolStripMenuItem.Text = "Contrat location"
        '
        'CréerContratLocation2018ToolStripMenuItem
        '
        Me.CréerContratLocation2018ToolStripMenuItem.Name = "CréerContratLocation2018ToolStripMenuItem"
        Me.CréerContratLocation2018ToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.CréerContratLocation2018ToolStripMenuItem.Text = "Créer Contrat Location"
        '
        'AjouterLigneContratManuelle
        '
        Me.AjouterLigneContratManuelle.Name = "AjouterLigneContratManuelle"
        Me.AjouterLigneContratManuelle.Size = New System.Drawing.Size(263, 22)
        Me.AjouterLigneContratManuelle.Text = "Ajouter Ligne Facturation Manuelle "
        '
        'CreerContratLocationToolStripMenuItem
        '
        Me.CreerContratLocationToolStripMenuItem.Name = "CreerContratLocationToolStripMenuItem"
        Me.CreerContratLocationToolStripMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.CreerContratLocationToolStripMenuItem.Text = "Créer Contrat Location (ancien v4)"
        '
        'DevisToolStripMenuItem
        '
        Me.DevisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreerDevisToolStripMenuItem})
        Me.DevisToolStripMenuItem.Name = "DevisToolStripMenuItem"
        Me.DevisToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.DevisToolStripMenuItem.Text = "Devis"
        '
        'CreerDevisToolStripMenuItem
        '
        Me.CreerDevisToolStripMenuItem.Name = "CreerDevisToolStripMenuItem"
        Me.CreerDevisToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.CreerDevisToolStripMenuItem.Text = "Créer Devis"
        '
        'FacturationToolStripMenuItem
        '
        Me.FacturationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreerFactureToolStripMenuItem, Me.AjouterReglementToolStripMenuItem, Me.CreerAvoirToolStripMenuItem})
        Me.FacturationToolStripMenuItem.Name = "FacturationToolStripMenuItem"
        Me.FacturationToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.FacturationToolStripMenuItem.Text = "Facturation"
        '
        'CreerFactureToolStripMenuItem
        '
        Me.CreerFactureToolStripMenuItem.Name = "CreerFactureToolStripMenuItem"
        Me.CreerFactureToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CreerFactureToolStripMenuItem.Text = "Créer Facture"
        '
        'AjouterReglementToolStripMenuItem
        '
        Me.AjouterReglementToolStripMenuItem.Name = "AjouterReglementToolStripMenuItem"
        Me.AjouterReglementToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.AjouterReglementToolStripMenuItem.Text = "Saisir Règlement"
        '
        'CreerAvoirToolStripMenuItem
        '
        Me.CreerAvoirToolStripMenuItem.Name = "CreerAvoirToolStripMenuItem"
        Me.CreerAvoirToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.CreerAvoirToolStripMenuItem.Text = "Créer Avoir"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(255, 6)
        '
        'IsolerLaLocationToolStripMenuItem
        '
        Me.IsolerLaLocationToolStripMenuItem.Name = "IsolerLaLocationToolStripMenuItem"
        Me.IsolerLaLocationToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.IsolerLaLocationToolStripMenuItem.Text = "Isoler la location"
        '
        'CloturerLaLocationToolStripMenuItem
        '
        Me.CloturerLaLocationToolStripMenuItem.Name = "CloturerLaLocationToolStripMenuItem"
        Me.CloturerLaLocationToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.CloturerLaLocationToolStripMenuItem.Text = "Stopper prolongation automatique"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(255, 6)
        '
        'CarteGPSToolStripMenuItem
        '
        Me.CarteGPSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ItineraireLivraisonToolStripMenuItem, Me.PlanDestinationLivraisonToolStripMenuItem})
        Me.CarteGPSToolStripMenuItem.Name = "CarteGPSToolStripMenuItem"
        Me.CarteGPSToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.CarteGPSToolStripMenuItem.Text = "Carte - GPS"
        Me.CarteGPSToolStripMenuItem.Visible = False
        '
        'ItineraireLivraisonToolStripMenuItem
        '
        Me.ItineraireLivraisonToolStripMenuItem.Name = "ItineraireLivraisonToolStripMenuItem"
        Me.ItineraireLivraisonToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ItineraireLivraisonToolStripMenuItem.Text = "Itinéraire livraison"
        '
        'PlanDestinationLivraisonToolStripMenuItem
        '
        Me.PlanDestinationLivraisonToolStripMenuItem.Name = "PlanDestinationLivraisonToolStripMenuItem"
        Me.PlanDestinationLivraisonToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.PlanDestinationLivraisonToolStripMenuItem.Text = "Plan destination livraison"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(255, 6)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(255, 6)
        '
        'lblDescriptionEvenement
        '
        Me.lblDescriptionEvenement.AutoSize = True
        Me.lblDescriptionEvenement.BackColor = System.Drawing.Color.SeaShell
        Me.lblDescriptionEvenement.Location = New System.Drawing.Point(18, 59)
        Me.lblDescriptionEvenement.MinimumSize = New System.Drawing.Size(400, 200)
        Me.lblDescriptionEvenement.Name = "lblDescriptionEvenement"
        Me.lblDescriptionEvenement.Size = New System.Drawing.Size(400, 200)
        Me.lblDescriptionEvenement.TabIndex = 0
        Me.lblDescriptionEvenement.Text = "Evènement sélectionné :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-------------------------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnShowDetailEvtPanneauMobile
        '
        Me.btnShowDetailEvtPanneauMobile.Location = New System.Drawing.Point(106, 25)
        Me.btnShowDetailEvtPanneauMobile.Name = "btnShowDetailEvtPanneauMobile"
        Me.btnShowDetailEvtPanneauMobile.Size = New System.Drawing.Size(154, 23)
        Me.btnShowDetailEvtPanneauMobile.TabIndex = 5
        Me.btnShowDetailEvtPanneauMobile.Text = "Afficher les détails"
        Me.btnShowDetailEvtPanneauMobile.UseVisualStyleBackColor = True
        '
        'btnFermerPanneauMobile
        '
        Me.btnFermerPanneauMobile.Image = My.Resources.Resources.fermer
        Me.btnFermerPanneauMobile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFermerPanneauMobile.Location = New System.Drawing.Point(21, 25)
        Me.btnFermerPanneauMobile.Name = "btnFermerPanneauMobile"
        Me.btnFermerPanneauMobile.Size = New System.Drawing.Size(69, 23)
        Me.btnFermerPanneauMobile.TabIndex = 3
        Me.btnFermerPanneauMobile.Text = "    "
        Me.btnFermerPanneauMobile.UseVisualStyleBackColor = True
        '
        'PictureBoxCal2Vierge
        '
        Me.PictureBoxCal2Vierge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxCal2Vierge.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxCal2Vierge.Name = "PictureBoxCal2Vierge"
        Me.PictureBoxCal2Vierge.Size = New System.Drawing.Size(1000, 1000)
        Me.PictureBoxCal2Vierge.TabIndex = 2
        Me.PictureBoxCal2Vierge.TabStop = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(126, 6)
        '
        'ToolTipInfoEvent
        '
        Me.ToolTipInfoEvent.OwnerDraw = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(764, 50)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(68, 21)
        Me.btnLoad.TabIndex = 0
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AfficherDétailsToolStripMenuItem, Me.ToolStripSeparator5, Me.FicheÉlémentToolStripMenuItem, Me.ToolStripSeparator4, Me.AfficherImagesPhotosElémentToolStripMenuItem, Me.ToolStripSeparator6, Me.AfficherPetiteAnnonceDeLélémentToolStripMenuItem, Me.ToolStripSeparator7, Me.EmplacementElementsToolStripMenuItem, Me.ToolStripSeparator8, Me.AfficherFichePrésentationÉlémentToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(303, 166)
        '
        'AfficherDétailsToolStripMenuItem
        '
        Me.AfficherDétailsToolStripMenuItem.Name = "AfficherDétailsToolStripMenuItem"
        Me.AfficherDétailsToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.AfficherDétailsToolStripMenuItem.Text = "Afficher Détails"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(299, 6)
        '
        'FicheÉlémentToolStripMenuItem
        '
        Me.FicheÉlémentToolStripMenuItem.Name = "FicheÉlémentToolStripMenuItem"
        Me.FicheÉlémentToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.FicheÉlémentToolStripMenuItem.Text = "Ouvrir Fiche Elément"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(299, 6)
        '
        'AfficherImagesPhotosElémentToolStripMenuItem
        '
        Me.AfficherImagesPhotosElémentToolStripMenuItem.Name = "AfficherImagesPhotosElémentToolStripMenuItem"
        Me.AfficherImagesPhotosElémentToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.AfficherImagesPhotosElémentToolStripMenuItem.Text = "Afficher Photos Elément"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(299, 6)
        '
        'AfficherPetiteAnnonceDeLélémentToolStripMenuItem
        '
        Me.AfficherPetiteAnnonceDeLélémentToolStripMenuItem.Name = "AfficherPetiteAnnonceDeLélémentToolStripMenuItem"
        Me.AfficherPetiteAnnonceDeLélémentToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.AfficherPetiteAnnonceDeLélémentToolStripMenuItem.Text = "Voir Petite Annonce Internet Elément"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(299, 6)
        '
        'EmplacementElementsToolStripMenuItem
        '
        Me.EmplacementElementsToolStripMenuItem.Name = "EmplacementElementsToolStripMenuItem"
        Me.EmplacementElementsToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.EmplacementElementsToolStripMenuItem.Text = "Déclarer un emplacement dans une agence"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(299, 6)
        '
        'AfficherFichePrésentationÉlémentToolStripMenuItem
        '
        Me.AfficherFichePrésentationÉlémentToolStripMenuItem.Name = "AfficherFichePrésentationÉlémentToolStripMenuItem"
        Me.AfficherFichePrésentationÉlémentToolStripMenuItem.Size = New System.Drawing.Size(302, 22)
        Me.AfficherFichePrésentationÉlémentToolStripMenuItem.Text = "Fiche Présentation élément"
        Me.AfficherFichePrésentationÉlémentToolStripMenuItem.Visible = False
        '
        'CtrlImgPlanningAbstract
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 300)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnLoad)
        Me.Name = "CtrlImgPlanningAbstract"
        Me.Size = New System.Drawing.Size(1147, 405)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBoxCal1Vierge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBoxCal2Vierge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBoxCal1Vierge As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxCal2Vierge As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ModifierToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AjouterToolStripMenu As System.Windows.Forms.ToolStripMenuItem
End Class
