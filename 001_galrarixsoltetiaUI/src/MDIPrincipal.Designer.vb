Partial Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIPrincipal))
        Me.MenuStripPrincipal = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlanningMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ChantiersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.LocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GestionDesLocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LivraisonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GestionLivraisonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VéhiculeLivraisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.AlarmesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.MessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditionbetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ElementALouerMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Item2018ToolStripMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ImmobilierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MaterielTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GenericItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupeObjetAttributToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ObjetAttributBaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.AccessoireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.GestionDesRetoursÉlémentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FacturationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.DevisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FacturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FacturesDacompteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AvoirsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReglementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChiffreAffaireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ArticlesComptablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EcrituresComptablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CautionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrhesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DepotDeGarantieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcomptesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ForfaitsTarificationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModèlesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeleTarificationLivraisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.PériodesNonFacturableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.LignesFacturationManuellesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TableauDeBordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MapsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PluginsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.ResetConnexionStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnexionBddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.ModifierNLicenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripPrincipal = New System.Windows.Forms.ToolStrip
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonFactures = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonLocation = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonItem2018 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonBienImmo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonClient = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonChantier = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonMarketing = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonSearch = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonStock = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonConfiguration = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonBddConnect = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonFermerChildCourant = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonLicence = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonLivraison = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonMailBugTracking = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatutBarreProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.BackgroundWorkerMDI = New System.ComponentModel.BackgroundWorker
        Me.TimerForRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorkerMDI2 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorkerShadowEmail = New System.ComponentModel.BackgroundWorker
        Me.MenuStripPrincipal.SuspendLayout()
        Me.ToolStripPrincipal.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStripPrincipal
        '
        Me.MenuStripPrincipal.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.MenuStripPrincipal.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStripPrincipal.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.MenuStripPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.PlanningMenu, Me.ItemsToolStripMenuItem, Me.FacturationToolStripMenuItem, Me.EditMenu, Me.ViewMenu, Me.WindowsMenu, Me.TestToolStripMenuItem, Me.PluginsToolStripMenuItem, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStripPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripPrincipal.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStripPrincipal.Name = "MenuStripPrincipal"
        Me.MenuStripPrincipal.Size = New System.Drawing.Size(1104, 24)
        Me.MenuStripPrincipal.TabIndex = 5
        Me.MenuStripPrincipal.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileMenu.ForeColor = System.Drawing.Color.Black
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(59, 20)
        Me.FileMenu.Text = "&Fichier"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.NewToolStripMenuItem.Text = "&Nouveau Planning"
        Me.NewToolStripMenuItem.ToolTipText = "Ouvrir un nouveau planning"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OpenToolStripMenuItem.Text = "&Ouvrir"
        Me.OpenToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(243, 6)
        Me.ToolStripSeparator3.Visible = False
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SaveToolStripMenuItem.Text = "&Enregistrer"
        Me.SaveToolStripMenuItem.Visible = False
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SaveAsToolStripMenuItem.Text = "Enregistrer &sous"
        Me.SaveAsToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(243, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.PrintToolStripMenuItem.Text = "&Imprimer"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Aperçu a&vant impression"
        Me.PrintPreviewToolStripMenuItem.Visible = False
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Configuration de l'impression"
        Me.PrintSetupToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(243, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ExitToolStripMenuItem.Text = "&Quitter"
        '
        'PlanningMenu
        '
        Me.PlanningMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChantiersToolStripMenuItem, Me.ToolStripSeparator23, Me.LocationsToolStripMenuItem, Me.LivraisonsToolStripMenuItem, Me.ToolStripSeparator14, Me.AlarmesToolStripMenuItem, Me.ToolStripSeparator16, Me.ClientToolStripMenuItem, Me.ToolStripSeparator9, Me.MessagesToolStripMenuItem, Me.ToolStripSeparator24, Me.EditionbetaToolStripMenuItem})
        Me.PlanningMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.PlanningMenu.ForeColor = System.Drawing.Color.Black
        Me.PlanningMenu.Name = "PlanningMenu"
        Me.PlanningMenu.Size = New System.Drawing.Size(71, 20)
        Me.PlanningMenu.Text = "&Planning"
        '
        'ChantiersToolStripMenuItem
        '
        Me.ChantiersToolStripMenuItem.Name = "ChantiersToolStripMenuItem"
        Me.ChantiersToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ChantiersToolStripMenuItem.Text = "Chantiers"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(221, 6)
        '
        'LocationsToolStripMenuItem
        '
        Me.LocationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestionDesLocationsToolStripMenuItem})
        Me.LocationsToolStripMenuItem.Name = "LocationsToolStripMenuItem"
        Me.LocationsToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.LocationsToolStripMenuItem.Text = "Locations"
        '
        'GestionDesLocationsToolStripMenuItem
        '
        Me.GestionDesLocationsToolStripMenuItem.Name = "GestionDesLocationsToolStripMenuItem"
        Me.GestionDesLocationsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.GestionDesLocationsToolStripMenuItem.Text = "Gestion des locations"
        '
        'LivraisonsToolStripMenuItem
        '
        Me.LivraisonsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestionLivraisonsToolStripMenuItem, Me.VéhiculeLivraisonToolStripMenuItem})
        Me.LivraisonsToolStripMenuItem.Name = "LivraisonsToolStripMenuItem"
        Me.LivraisonsToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.LivraisonsToolStripMenuItem.Text = "Livraisons (ancien mode)"
        '
        'GestionLivraisonsToolStripMenuItem
        '
        Me.GestionLivraisonsToolStripMenuItem.Name = "GestionLivraisonsToolStripMenuItem"
        Me.GestionLivraisonsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.GestionLivraisonsToolStripMenuItem.Text = "Gestion des livraisons"
        '
        'VéhiculeLivraisonToolStripMenuItem
        '
        Me.VéhiculeLivraisonToolStripMenuItem.Name = "VéhiculeLivraisonToolStripMenuItem"
        Me.VéhiculeLivraisonToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.VéhiculeLivraisonToolStripMenuItem.Text = "Véhicules de livraison"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(221, 6)
        '
        'AlarmesToolStripMenuItem
        '
        Me.AlarmesToolStripMenuItem.Name = "AlarmesToolStripMenuItem"
        Me.AlarmesToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AlarmesToolStripMenuItem.Text = "Alarmes"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(221, 6)
        '
        'ClientToolStripMenuItem
        '
        Me.ClientToolStripMenuItem.Name = "ClientToolStripMenuItem"
        Me.ClientToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.ClientToolStripMenuItem.Text = "Clients"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(221, 6)
        '
        'MessagesToolStripMenuItem
        '
        Me.MessagesToolStripMenuItem.Name = "MessagesToolStripMenuItem"
        Me.MessagesToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.MessagesToolStripMenuItem.Text = "Messages"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(221, 6)
        '
        'EditionbetaToolStripMenuItem
        '
        Me.EditionbetaToolStripMenuItem.Name = "EditionbetaToolStripMenuItem"
        Me.EditionbetaToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.EditionbetaToolStripMenuItem.Text = "Edition"
        '
        'ItemsToolStripMenuItem
        '
        Me.ItemsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.ElementALouerMenuItem, Me.ToolStripMenuItem1, Me.ToolStripSeparator19, Me.AccessoireToolStripMenuItem, Me.ToolStripSeparator15, Me.GestionDesRetoursÉlémentsToolStripMenuItem})
        Me.ItemsToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ItemsToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.ItemsToolStripMenuItem.Name = "ItemsToolStripMenuItem"
        Me.ItemsToolStripMenuItem.Size = New System.Drawing.Size(122, 20)
        Me.ItemsToolStripMenuItem.Text = "Eléments  à louer"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(215, 6)
        '
        'ElementALouerMenuItem
        '
        Me.ElementALouerMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Item2018ToolStripMenu, Me.ImmobilierToolStripMenuItem, Me.MaterielTPToolStripMenuItem, Me.GenericItemToolStripMenuItem})
        Me.ElementALouerMenuItem.Name = "ElementALouerMenuItem"
        Me.ElementALouerMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ElementALouerMenuItem.Text = "Fiches Articles"
        '
        'Item2018ToolStripMenu
        '
        Me.Item2018ToolStripMenu.Name = "Item2018ToolStripMenu"
        Me.Item2018ToolStripMenu.Size = New System.Drawing.Size(298, 22)
        Me.Item2018ToolStripMenu.Text = "Objets / Véhicules / Biens Immobiliers"
        Me.Item2018ToolStripMenu.Visible = False
        '
        'ImmobilierToolStripMenuItem
        '
        Me.ImmobilierToolStripMenuItem.Name = "ImmobilierToolStripMenuItem"
        Me.ImmobilierToolStripMenuItem.Size = New System.Drawing.Size(298, 22)
        Me.ImmobilierToolStripMenuItem.Text = "Biens Immobiliers"
        Me.ImmobilierToolStripMenuItem.Visible = False
        '
        'MaterielTPToolStripMenuItem
        '
        Me.MaterielTPToolStripMenuItem.Name = "MaterielTPToolStripMenuItem"
        Me.MaterielTPToolStripMenuItem.Size = New System.Drawing.Size(298, 22)
        Me.MaterielTPToolStripMenuItem.Text = "Matériel TP (old)"
        Me.MaterielTPToolStripMenuItem.Visible = False
        '
        'GenericItemToolStripMenuItem
        '
        Me.GenericItemToolStripMenuItem.Name = "GenericItemToolStripMenuItem"
        Me.GenericItemToolStripMenuItem.Size = New System.Drawing.Size(298, 22)
        Me.GenericItemToolStripMenuItem.Text = "Item Générique (old)"
        Me.GenericItemToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupeObjetAttributToolStripMenuItem, Me.ObjetAttributBaseToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem1.Text = "Caractéristiques Articles"
        '
        'GroupeObjetAttributToolStripMenuItem
        '
        Me.GroupeObjetAttributToolStripMenuItem.Name = "GroupeObjetAttributToolStripMenuItem"
        Me.GroupeObjetAttributToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.GroupeObjetAttributToolStripMenuItem.Text = "Groupes de caractéristiques"
        '
        'ObjetAttributBaseToolStripMenuItem
        '
        Me.ObjetAttributBaseToolStripMenuItem.Name = "ObjetAttributBaseToolStripMenuItem"
        Me.ObjetAttributBaseToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.ObjetAttributBaseToolStripMenuItem.Text = "Caractéristiques par defaut"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(215, 6)
        '
        'AccessoireToolStripMenuItem
        '
        Me.AccessoireToolStripMenuItem.Name = "AccessoireToolStripMenuItem"
        Me.AccessoireToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.AccessoireToolStripMenuItem.Text = "Accessoires"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(215, 6)
        '
        'GestionDesRetoursÉlémentsToolStripMenuItem
        '
        Me.GestionDesRetoursÉlémentsToolStripMenuItem.Name = "GestionDesRetoursÉlémentsToolStripMenuItem"
        Me.GestionDesRetoursÉlémentsToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.GestionDesRetoursÉlémentsToolStripMenuItem.Text = "Emplacements"
        '
        'FacturationToolStripMenuItem
        '
        Me.FacturationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.DevisToolStripMenuItem, Me.FacturesToolStripMenuItem, Me.FacturesDacompteToolStripMenuItem, Me.AvoirsToolStripMenuItem, Me.ReglementsToolStripMenuItem, Me.ChiffreAffaireToolStripMenuItem, Me.ToolStripSeparator31, Me.ArticlesComptablesToolStripMenuItem, Me.EcrituresComptablesToolStripMenuItem, Me.ToolStripSeparator2, Me.CautionToolStripMenuItem, Me.ArrhesToolStripMenuItem, Me.DepotDeGarantieToolStripMenuItem, Me.AcomptesToolStripMenuItem, Me.ToolStripSeparator27, Me.ForfaitsTarificationsToolStripMenuItem, Me.ModèlesToolStripMenuItem, Me.ToolStripSeparator26, Me.PériodesNonFacturableToolStripMenuItem, Me.ToolStripSeparator28, Me.LignesFacturationManuellesToolStripMenuItem})
        Me.FacturationToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FacturationToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.FacturationToolStripMenuItem.Name = "FacturationToolStripMenuItem"
        Me.FacturationToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.FacturationToolStripMenuItem.Text = "Facturation"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(245, 6)
        '
        'DevisToolStripMenuItem
        '
        Me.DevisToolStripMenuItem.Name = "DevisToolStripMenuItem"
        Me.DevisToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.DevisToolStripMenuItem.Text = "Devis"
        '
        'FacturesToolStripMenuItem
        '
        Me.FacturesToolStripMenuItem.Name = "FacturesToolStripMenuItem"
        Me.FacturesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.FacturesToolStripMenuItem.Text = "Factures"
        '
        'FacturesDacompteToolStripMenuItem
        '
        Me.FacturesDacompteToolStripMenuItem.Name = "FacturesDacompteToolStripMenuItem"
        Me.FacturesDacompteToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.FacturesDacompteToolStripMenuItem.Text = "Factures d'acompte"
        '
        'AvoirsToolStripMenuItem
        '
        Me.AvoirsToolStripMenuItem.Name = "AvoirsToolStripMenuItem"
        Me.AvoirsToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.AvoirsToolStripMenuItem.Text = "Avoirs"
        '
        'ReglementsToolStripMenuItem
        '
        Me.ReglementsToolStripMenuItem.Name = "ReglementsToolStripMenuItem"
        Me.ReglementsToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ReglementsToolStripMenuItem.Text = "Règlements"
        '
        'ChiffreAffaireToolStripMenuItem
        '
        Me.ChiffreAffaireToolStripMenuItem.Name = "ChiffreAffaireToolStripMenuItem"
        Me.ChiffreAffaireToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ChiffreAffaireToolStripMenuItem.Text = "Chiffre d'Affaire"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(245, 6)
        '
        'ArticlesComptablesToolStripMenuItem
        '
        Me.ArticlesComptablesToolStripMenuItem.Name = "ArticlesComptablesToolStripMenuItem"
        Me.ArticlesComptablesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ArticlesComptablesToolStripMenuItem.Text = "Articles Comptables"
        '
        'EcrituresComptablesToolStripMenuItem
        '
        Me.EcrituresComptablesToolStripMenuItem.Name = "EcrituresComptablesToolStripMenuItem"
        Me.EcrituresComptablesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.EcrituresComptablesToolStripMenuItem.Text = "Ecritures Comptables"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(245, 6)
        '
        'CautionToolStripMenuItem
        '
        Me.CautionToolStripMenuItem.Name = "CautionToolStripMenuItem"
        Me.CautionToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.CautionToolStripMenuItem.Text = "Cautions"
        '
        'ArrhesToolStripMenuItem
        '
        Me.ArrhesToolStripMenuItem.Name = "ArrhesToolStripMenuItem"
        Me.ArrhesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ArrhesToolStripMenuItem.Text = "Arrhes"
        Me.ArrhesToolStripMenuItem.Visible = False
        '
        'DepotDeGarantieToolStripMenuItem
        '
        Me.DepotDeGarantieToolStripMenuItem.Name = "DepotDeGarantieToolStripMenuItem"
        Me.DepotDeGarantieToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.DepotDeGarantieToolStripMenuItem.Text = "Dépôts de Garantie"
        '
        'AcomptesToolStripMenuItem
        '
        Me.AcomptesToolStripMenuItem.Name = "AcomptesToolStripMenuItem"
        Me.AcomptesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.AcomptesToolStripMenuItem.Text = "Acomptes"
        Me.AcomptesToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(245, 6)
        '
        'ForfaitsTarificationsToolStripMenuItem
        '
        Me.ForfaitsTarificationsToolStripMenuItem.Name = "ForfaitsTarificationsToolStripMenuItem"
        Me.ForfaitsTarificationsToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ForfaitsTarificationsToolStripMenuItem.Text = "Forfaits Tarifications"
        '
        'ModèlesToolStripMenuItem
        '
        Me.ModèlesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModeleTarificationLivraisonToolStripMenuItem})
        Me.ModèlesToolStripMenuItem.Name = "ModèlesToolStripMenuItem"
        Me.ModèlesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ModèlesToolStripMenuItem.Text = "Modèles tarification"
        Me.ModèlesToolStripMenuItem.Visible = False
        '
        'ModeleTarificationLivraisonToolStripMenuItem
        '
        Me.ModeleTarificationLivraisonToolStripMenuItem.Name = "ModeleTarificationLivraisonToolStripMenuItem"
        Me.ModeleTarificationLivraisonToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.ModeleTarificationLivraisonToolStripMenuItem.Text = "Modèles Tarification Livraison"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(245, 6)
        '
        'PériodesNonFacturableToolStripMenuItem
        '
        Me.PériodesNonFacturableToolStripMenuItem.Name = "PériodesNonFacturableToolStripMenuItem"
        Me.PériodesNonFacturableToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.PériodesNonFacturableToolStripMenuItem.Text = "Périodes non Facturable"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(245, 6)
        '
        'LignesFacturationManuellesToolStripMenuItem
        '
        Me.LignesFacturationManuellesToolStripMenuItem.Name = "LignesFacturationManuellesToolStripMenuItem"
        Me.LignesFacturationManuellesToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.LignesFacturationManuellesToolStripMenuItem.Text = "Lignes Facturation Manuelles"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectAllToolStripMenuItem})
        Me.EditMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditMenu.ForeColor = System.Drawing.Color.Black
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(60, 20)
        Me.EditMenu.Text = "&Edition"
        Me.EditMenu.Visible = False
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.UndoToolStripMenuItem.Text = "&Annuler"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Image = CType(resources.GetObject("RedoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.RedoToolStripMenuItem.Text = "&Rétablir"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(216, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.CutToolStripMenuItem.Text = "Co&uper"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.CopyToolStripMenuItem.Text = "&Copier"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.PasteToolStripMenuItem.Text = "&Coller"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(216, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.SelectAllToolStripMenuItem.Text = "Sélectionner &tout"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem, Me.TableauDeBordToolStripMenuItem})
        Me.ViewMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ViewMenu.ForeColor = System.Drawing.Color.Black
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(75, 20)
        Me.ViewMenu.Text = "&Affichage"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ToolBarToolStripMenuItem.Text = "&Barre d'outils"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Barre d'état"
        Me.StatusBarToolStripMenuItem.Visible = False
        '
        'TableauDeBordToolStripMenuItem
        '
        Me.TableauDeBordToolStripMenuItem.Name = "TableauDeBordToolStripMenuItem"
        Me.TableauDeBordToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.TableauDeBordToolStripMenuItem.Text = "Tableau de Bord"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.WindowsMenu.ForeColor = System.Drawing.Color.Black
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(72, 20)
        Me.WindowsMenu.Text = "F&enêtres"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.NewWindowToolStripMenuItem.Text = "&Nouvelle fenêtre"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Mosaïque &verticale"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Mosaïque &horizontale"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.CloseAllToolStripMenuItem.Text = "&Fermer tout"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Réorganiser les icônes"
        Me.ArrangeIconsToolStripMenuItem.Visible = False
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MapsToolStripMenuItem, Me.PrintingToolStripMenuItem})
        Me.TestToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.TestToolStripMenuItem.Text = "Test"
        Me.TestToolStripMenuItem.Visible = False
        '
        'MapsToolStripMenuItem
        '
        Me.MapsToolStripMenuItem.Name = "MapsToolStripMenuItem"
        Me.MapsToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.MapsToolStripMenuItem.Text = "Maps"
        '
        'PrintingToolStripMenuItem
        '
        Me.PrintingToolStripMenuItem.Name = "PrintingToolStripMenuItem"
        Me.PrintingToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.PrintingToolStripMenuItem.Text = "printing"
        '
        'PluginsToolStripMenuItem
        '
        Me.PluginsToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.PluginsToolStripMenuItem.Name = "PluginsToolStripMenuItem"
        Me.PluginsToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.PluginsToolStripMenuItem.Text = "Plugins"
        Me.PluginsToolStripMenuItem.Visible = False
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ConfigurationToolStripMenuItem, Me.ToolStripSeparator21, Me.ResetConnexionStringToolStripMenuItem, Me.ConnexionBddToolStripMenuItem, Me.ToolStripSeparator18, Me.ModifierNLicenceToolStripMenuItem})
        Me.ToolsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ToolsMenu.ForeColor = System.Drawing.Color.Black
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(52, 20)
        Me.ToolsMenu.Text = "&Outils"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        Me.OptionsToolStripMenuItem.Visible = False
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ConfigurationToolStripMenuItem.Text = "Configuration"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(271, 6)
        '
        'ResetConnexionStringToolStripMenuItem
        '
        Me.ResetConnexionStringToolStripMenuItem.Name = "ResetConnexionStringToolStripMenuItem"
        Me.ResetConnexionStringToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ResetConnexionStringToolStripMenuItem.Text = "Reset paramètres connexion Bdd"
        '
        'ConnexionBddToolStripMenuItem
        '
        Me.ConnexionBddToolStripMenuItem.Name = "ConnexionBddToolStripMenuItem"
        Me.ConnexionBddToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ConnexionBddToolStripMenuItem.Text = "Identifiants Bdd"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(271, 6)
        '
        'ModifierNLicenceToolStripMenuItem
        '
        Me.ModifierNLicenceToolStripMenuItem.Name = "ModifierNLicenceToolStripMenuItem"
        Me.ModifierNLicenceToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ModifierNLicenceToolStripMenuItem.Text = "Licence"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Enabled = False
        Me.HelpMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(26, 20)
        Me.HelpMenu.Text = "&?"
        Me.HelpMenu.Visible = False
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(178, 26)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(178, 26)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Image = CType(resources.GetObject("SearchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SearchToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(178, 26)
        Me.SearchToolStripMenuItem.Text = "&Rechercher"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(175, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(178, 26)
        Me.AboutToolStripMenuItem.Text = "À pr&opos de..."
        '
        'ToolStripPrincipal
        '
        Me.ToolStripPrincipal.AutoSize = False
        Me.ToolStripPrincipal.BackColor = System.Drawing.Color.White
        Me.ToolStripPrincipal.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolStripPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.ToolStripSeparator22, Me.ToolStripButtonRefresh, Me.ToolStripSeparator12, Me.PrintToolStripButton, Me.ToolStripButtonFactures, Me.ToolStripSeparator1, Me.ToolStripButtonLocation, Me.toolStripSeparator, Me.ToolStripButtonItem2018, Me.ToolStripButtonBienImmo, Me.ToolStripSeparator10, Me.ToolStripButtonClient, Me.ToolStripButtonChantier, Me.ToolStripButtonMarketing, Me.ToolStripButtonSearch, Me.ToolStripButtonStock, Me.ToolStripSeparator11, Me.ToolStripButtonConfiguration, Me.ToolStripButtonBddConnect, Me.ToolStripSeparator33, Me.ToolStripButtonFermerChildCourant, Me.ToolStripSeparator30, Me.ToolStripButtonLicence, Me.ToolStripButtonLivraison, Me.ToolStripButtonMailBugTracking})
        Me.ToolStripPrincipal.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripPrincipal.Name = "ToolStripPrincipal"
        Me.ToolStripPrincipal.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripPrincipal.Size = New System.Drawing.Size(1104, 67)
        Me.ToolStripPrincipal.TabIndex = 6
        Me.ToolStripPrincipal.Text = "ToolStrip"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.NewToolStripButton.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.NewToolStripButton.Image = My.Resources.Resources.icons8_ajouter_48_8
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(52, 64)
        Me.NewToolStripButton.Text = "Ajouter"
        Me.NewToolStripButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.NewToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NewToolStripButton.ToolTipText = "Créer une location"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonRefresh
        '
        Me.ToolStripButtonRefresh.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonRefresh.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonRefresh.Image = CType(resources.GetObject("ToolStripButtonRefresh.Image"), System.Drawing.Image)
        Me.ToolStripButtonRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRefresh.Name = "ToolStripButtonRefresh"
        Me.ToolStripButtonRefresh.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonRefresh.Text = "Actualiser"
        Me.ToolStripButtonRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonRefresh.ToolTipText = "Actualiser le planning"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.ForeColor = System.Drawing.Color.LightGray
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 67)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.PrintToolStripButton.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.PrintToolStripButton.Image = My.Resources.Resources.icons8_mail_statistics_48
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(57, 64)
        Me.PrintToolStripButton.Text = "Impression"
        Me.PrintToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintToolStripButton.ToolTipText = "Impression planning et rapports"
        '
        'ToolStripButtonFactures
        '
        Me.ToolStripButtonFactures.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonFactures.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonFactures.Image = CType(resources.GetObject("ToolStripButtonFactures.Image"), System.Drawing.Image)
        Me.ToolStripButtonFactures.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFactures.Name = "ToolStripButtonFactures"
        Me.ToolStripButtonFactures.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonFactures.Text = "Facture"
        Me.ToolStripButtonFactures.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonFactures.ToolTipText = "Créer une facture"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonLocation
        '
        Me.ToolStripButtonLocation.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonLocation.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonLocation.Image = My.Resources.Resources.icone_barre_48_2
        Me.ToolStripButtonLocation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLocation.Name = "ToolStripButtonLocation"
        Me.ToolStripButtonLocation.Size = New System.Drawing.Size(62, 64)
        Me.ToolStripButtonLocation.Text = "Evenements"
        Me.ToolStripButtonLocation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonLocation.ToolTipText = "Gestion des évenements"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonItem2018
        '
        Me.ToolStripButtonItem2018.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonItem2018.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonItem2018.Image = My.Resources.Resources.icons8_vehuculer_48_9
        Me.ToolStripButtonItem2018.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonItem2018.Name = "ToolStripButtonItem2018"
        Me.ToolStripButtonItem2018.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonItem2018.Text = "Articles"
        Me.ToolStripButtonItem2018.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonItem2018.ToolTipText = "Gestion des éléments à louer"
        '
        'ToolStripButtonBienImmo
        '
        Me.ToolStripButtonBienImmo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonBienImmo.Image = CType(resources.GetObject("ToolStripButtonBienImmo.Image"), System.Drawing.Image)
        Me.ToolStripButtonBienImmo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonBienImmo.Name = "ToolStripButtonBienImmo"
        Me.ToolStripButtonBienImmo.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonBienImmo.Text = "Gestion Biens Immobiliers"
        Me.ToolStripButtonBienImmo.ToolTipText = "Gestion Biens Immobiliers"
        Me.ToolStripButtonBienImmo.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonClient
        '
        Me.ToolStripButtonClient.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonClient.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonClient.Image = My.Resources.Resources.client_1_48
        Me.ToolStripButtonClient.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonClient.Name = "ToolStripButtonClient"
        Me.ToolStripButtonClient.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonClient.Text = "Clients"
        Me.ToolStripButtonClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonClient.ToolTipText = "Gestion des clients"
        '
        'ToolStripButtonChantier
        '
        Me.ToolStripButtonChantier.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonChantier.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonChantier.Image = My.Resources.Resources.clipart_grid_512_2
        Me.ToolStripButtonChantier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonChantier.Name = "ToolStripButtonChantier"
        Me.ToolStripButtonChantier.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonChantier.Text = "Chantiers"
        Me.ToolStripButtonChantier.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonChantier.ToolTipText = "Gestion des chantiers / familles"
        '
        'ToolStripButtonMarketing
        '
        Me.ToolStripButtonMarketing.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMarketing.Enabled = False
        Me.ToolStripButtonMarketing.Image = My.Resources.Resources.contacts_48
        Me.ToolStripButtonMarketing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMarketing.Name = "ToolStripButtonMarketing"
        Me.ToolStripButtonMarketing.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonMarketing.Text = "Marketing"
        Me.ToolStripButtonMarketing.ToolTipText = "Marketing (en cours)"
        Me.ToolStripButtonMarketing.Visible = False
        '
        'ToolStripButtonSearch
        '
        Me.ToolStripButtonSearch.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonSearch.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonSearch.Image = My.Resources.Resources.icone8_chercher_48_3
        Me.ToolStripButtonSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSearch.Name = "ToolStripButtonSearch"
        Me.ToolStripButtonSearch.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonSearch.Text = "Chercher"
        Me.ToolStripButtonSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonSearch.ToolTipText = "Rechercher un élément"
        '
        'ToolStripButtonStock
        '
        Me.ToolStripButtonStock.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonStock.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonStock.Image = My.Resources.Resources.icons_stock_48_5
        Me.ToolStripButtonStock.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStock.Name = "ToolStripButtonStock"
        Me.ToolStripButtonStock.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonStock.Text = "Stocks"
        Me.ToolStripButtonStock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonStock.ToolTipText = "Disponiblité des éléments à louer"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonConfiguration
        '
        Me.ToolStripButtonConfiguration.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonConfiguration.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonConfiguration.Image = CType(resources.GetObject("ToolStripButtonConfiguration.Image"), System.Drawing.Image)
        Me.ToolStripButtonConfiguration.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonConfiguration.Name = "ToolStripButtonConfiguration"
        Me.ToolStripButtonConfiguration.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonConfiguration.Text = "Config"
        Me.ToolStripButtonConfiguration.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonConfiguration.ToolTipText = "Configuration du logiciel"
        '
        'ToolStripButtonBddConnect
        '
        Me.ToolStripButtonBddConnect.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonBddConnect.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonBddConnect.Image = My.Resources.Resources.icone8_database_48_4
        Me.ToolStripButtonBddConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonBddConnect.Name = "ToolStripButtonBddConnect"
        Me.ToolStripButtonBddConnect.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonBddConnect.Text = "Sources"
        Me.ToolStripButtonBddConnect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonBddConnect.ToolTipText = "Sources de données"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonFermerChildCourant
        '
        Me.ToolStripButtonFermerChildCourant.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonFermerChildCourant.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonFermerChildCourant.Image = My.Resources.Resources.icons_fermer_48_4
        Me.ToolStripButtonFermerChildCourant.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFermerChildCourant.Name = "ToolStripButtonFermerChildCourant"
        Me.ToolStripButtonFermerChildCourant.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonFermerChildCourant.Text = "Fermer "
        Me.ToolStripButtonFermerChildCourant.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonFermerChildCourant.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonFermerChildCourant.ToolTipText = "Fermer le planning actif"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 67)
        '
        'ToolStripButtonLicence
        '
        Me.ToolStripButtonLicence.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonLicence.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonLicence.Image = My.Resources.Resources.icone8_key_48_4
        Me.ToolStripButtonLicence.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLicence.Name = "ToolStripButtonLicence"
        Me.ToolStripButtonLicence.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonLicence.Text = "Licence"
        Me.ToolStripButtonLicence.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonLicence.ToolTipText = "Licence logiciel"
        '
        'ToolStripButtonLivraison
        '
        Me.ToolStripButtonLivraison.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLivraison.Image = My.Resources.Resources.camion_jaune_481
        Me.ToolStripButtonLivraison.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLivraison.Name = "ToolStripButtonLivraison"
        Me.ToolStripButtonLivraison.Size = New System.Drawing.Size(52, 64)
        Me.ToolStripButtonLivraison.Text = "Livraisons"
        Me.ToolStripButtonLivraison.Visible = False
        '
        'ToolStripButtonMailBugTracking
        '
        Me.ToolStripButtonMailBugTracking.Font = New System.Drawing.Font("Segoe UI", 7.0!)
        Me.ToolStripButtonMailBugTracking.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripButtonMailBugTracking.Image = My.Resources.Resources.support_7_48
        Me.ToolStripButtonMailBugTracking.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMailBugTracking.Name = "ToolStripButtonMailBugTracking"
        Me.ToolStripButtonMailBugTracking.Size = New System.Drawing.Size(53, 64)
        Me.ToolStripButtonMailBugTracking.Tag = ""
        Me.ToolStripButtonMailBugTracking.Text = "Assistance"
        Me.ToolStripButtonMailBugTracking.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonMailBugTracking.ToolTipText = "Contacter le support"
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.StatutBarreProgressBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 640)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1104, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(27, 17)
        Me.ToolStripStatusLabel.Text = "État"
        '
        'StatutBarreProgressBar
        '
        Me.StatutBarreProgressBar.Name = "StatutBarreProgressBar"
        Me.StatutBarreProgressBar.Size = New System.Drawing.Size(100, 18)
        Me.StatutBarreProgressBar.Visible = False
        '
        'TimerForRefresh
        '
        Me.TimerForRefresh.Interval = 10000
        '
        'BackgroundWorkerMDI2
        '
        Me.BackgroundWorkerMDI2.WorkerReportsProgress = True
        Me.BackgroundWorkerMDI2.WorkerSupportsCancellation = True
        '
        'MDIPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GrayText
        Me.ClientSize = New System.Drawing.Size(1104, 662)
        Me.Controls.Add(Me.ToolStripPrincipal)
        Me.Controls.Add(Me.MenuStripPrincipal)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStripPrincipal
        Me.Name = "MDIPrincipal"
        Me.Text = "LocaPlanning"
        Me.MenuStripPrincipal.ResumeLayout(False)
        Me.MenuStripPrincipal.PerformLayout()
        Me.ToolStripPrincipal.ResumeLayout(False)
        Me.ToolStripPrincipal.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
