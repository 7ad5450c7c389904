<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmContainerPrincipal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim AppContext1 As galrarix.soltetia.CoreStd.ParametrageGeneral = New galrarix.soltetia.CoreStd.ParametrageGeneral()
        Dim CompteurFacture1 As galrarix.soltetia.CoreStd.CompteurFacture = New galrarix.soltetia.CoreStd.CompteurFacture()
        Dim UserRegister1 As galrarix.soltetia.CoreStd.UserRegister = New galrarix.soltetia.CoreStd.UserRegister()
        Dim UserLicence1 As galrarix.soltetia.CoreStd.UserLicence = New galrarix.soltetia.CoreStd.UserLicence()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmContainerPrincipal))
        Me.splitcontainer1 = New System.Windows.Forms.SplitContainer()
        Me.CtrlImgPlanning = New CtrlImgPlanningMensuelMulti()
        Me.splitcontainer2 = New System.Windows.Forms.SplitContainer()
        Me.elementhost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.ctrlcalandarwpf1 = New galrarix.soltetia.UiLibForm.CtrlCalendarWPF()
        Me.splitcontainer3 = New System.Windows.Forms.SplitContainer()
        Me.pnlongletcontainer = New System.Windows.Forms.Panel()
        Me.ctrlonglets1 = New CtrlOnglets()
        Me.btnminimizepanel = New System.Windows.Forms.Button()
        Me.btnmaximisepanel = New System.Windows.Forms.Button()
        CType(Me.splitcontainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitcontainer1.Panel1.SuspendLayout()
        Me.splitcontainer1.Panel2.SuspendLayout()
        Me.splitcontainer1.SuspendLayout()
        CType(Me.splitcontainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitcontainer2.Panel1.SuspendLayout()
        Me.splitcontainer2.Panel2.SuspendLayout()
        Me.splitcontainer2.SuspendLayout()
        CType(Me.splitcontainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitcontainer3.Panel1.SuspendLayout()
        Me.splitcontainer3.Panel2.SuspendLayout()
        Me.splitcontainer3.SuspendLayout()
        Me.pnlongletcontainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitcontainer1
        '
        Me.splitcontainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitcontainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitcontainer1.Location = New System.Drawing.Point(0, 0)
        Me.splitcontainer1.Name = "splitcontainer1"
        Me.splitcontainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitcontainer1.Panel1
        '
        Me.splitcontainer1.Panel1.Controls.Add(Me.CtrlImgPlanning)
        '
        'splitcontainer1.Panel2
        '
        Me.splitcontainer1.Panel2.Controls.Add(Me.splitcontainer2)
        Me.splitcontainer1.Size = New System.Drawing.Size(1144, 617)
        Me.splitcontainer1.SplitterDistance = 422
        Me.splitcontainer1.TabIndex = 0
        '
        'CtrlImgPlanning
        '
        AppContext1.ArrondirQtyUnitaire = False
        AppContext1.AutoriseModifEvtAnterieur = True
        AppContext1.AutoriseModifEvtEnCours = True
        AppContext1.AutoriseModificationFactureEditee = False
        AppContext1.AutoriseModificationFactureIntegree = False
        AppContext1.AutoriseSuppressionFactureEditee = False
        AppContext1.AutoriseSuppressionFactureIntegree = False
        AppContext1.ChargementAutoInfosEvtSelected = False
        AppContext1.CheminConditionGeneral = Nothing
        AppContext1.CheminLogo = Nothing
        AppContext1.ClientUserLogiciel = Nothing
        CompteurFacture1.CompteurArticle = 0
        CompteurFacture1.CompteurDevis = 0
        CompteurFacture1.CompteurFactureProd = 0
        CompteurFacture1.CompteurFactureProforma = 0
        CompteurFacture1.Id = 0
        CompteurFacture1.NbCaratereCompteur = 0
        CompteurFacture1.PrefixeCompteurDevis = Nothing
        CompteurFacture1.PrefixeCompteurFactProd = Nothing
        CompteurFacture1.PrefixeCompteurProforma = Nothing
        CompteurFacture1.UseNumerotationFactureAuto = True
        AppContext1.CompteurFacture = CompteurFacture1
        AppContext1.ControleAccessoire = False
        UserRegister1.AutorisationPro_OK = False
        UserRegister1.Civilite = CType(0, Short)
        UserRegister1.CleApi = Nothing
        UserRegister1.CompteSupprimer = False
        UserRegister1.CP = Nothing
        UserRegister1.DateDerniereConnexion = Nothing
        UserRegister1.DateDerniereConnexionValideInXml = New Date(CType(0, Long))
        UserRegister1.DateEnregistrement = Nothing
        UserRegister1.DateSuppressionCompte = Nothing
        UserRegister1.DomaineUtilisation = Nothing
        UserRegister1.Email1 = Nothing
        UserRegister1.Email2 = Nothing
        UserRegister1.EmailConfirmee = False
        UserRegister1.EstEnModeOffline = False
        UserRegister1.EstUserValide = False
        UserRegister1.IdUserRegister = 0
        UserLicence1.DateExpiration = Nothing
        UserLicence1.DateRenouvellement = Nothing
        UserLicence1.DateSouscription = Nothing
        UserLicence1.Id = 0
        UserLicence1.IdUserRegister = 0
        UserLicence1.NbUserMax = CType(0, Short)
        UserLicence1.NumLicence = Nothing
        UserLicence1.Remarque = Nothing
        UserLicence1.TypeLicence = CType(0, Short)
        UserRegister1.Licence = UserLicence1
        UserRegister1.Login = Nothing
        UserRegister1.LstUtilisateur = Nothing
        UserRegister1.Nom = Nothing
        UserRegister1.NombreConnexion = 0
        UserRegister1.Password = Nothing
        UserRegister1.PasswordApi = Nothing
        UserRegister1.Prenom = Nothing
        UserRegister1.RaisonSocial = Nothing
        UserRegister1.Rue = Nothing
        UserRegister1.SIRET = Nothing
        UserRegister1.SiteWeb = Nothing
        UserRegister1.StatutUser = CType(0, Short)
        UserRegister1.Tel1 = Nothing
        UserRegister1.Tel2 = Nothing
        UserRegister1.Ville = Nothing
        AppContext1.CurrentUserRegister = UserRegister1
        AppContext1.CurrentUtilisateur = Nothing
        AppContext1.Devise = CType(0, Short)
        AppContext1.DimancheEstJourOuvrer = False
        AppContext1.DisplayedIdtemGroupList = Nothing
        AppContext1.FactureTextMentionLegale = Nothing
        AppContext1.FactureTextPied = Nothing
        AppContext1.GenericItemLibelleParam = Nothing
        AppContext1.GererLivraisonLoc = True
        AppContext1.GererUtilisateur = False
        AppContext1.HauteurLigneDefaut = 0
        AppContext1.HeureDebutJournee = New Date(1901, 1, 1, 10, 0, 0, 0)
        AppContext1.HeureDebutLoc = New Date(2020, 6, 5, 7, 30, 0, 0)
        AppContext1.HeureFinJournee = New Date(1901, 1, 1, 19, 0, 0, 0)
        AppContext1.HeureFinLoc = New Date(2020, 6, 5, 18, 0, 0, 0)
        AppContext1.IdParamGeneral = 1
        AppContext1.ImageConditionGeneralByte = Nothing
        AppContext1.ImageLogoByte = Nothing
        AppContext1.JeuCouleur = Nothing
        AppContext1.JeudiEstJourOuvrer = True
        AppContext1.LibelleAssurance = Nothing
        AppContext1.LibelleTarif1 = Nothing
        AppContext1.LibelleTarif2 = Nothing
        AppContext1.LibelleTarif3 = Nothing
        AppContext1.LimiteA2Decimal = False
        AppContext1.LstAllAgence = Nothing
        AppContext1.LstAllChantier = Nothing
        AppContext1.lstAllCurrentAgenceItem = Nothing
        AppContext1.LstAllItem = Nothing
        AppContext1.LundiEstJourOuvrer = True
        AppContext1.MardiEstJourOuvrer = True
        AppContext1.MercrediEstJourOuvrer = True
        AppContext1.MettreAjourCGetLogo = True
        AppContext1.ModeAffichagePlanningParDefaut = CType(0, Short)
        AppContext1.ModeClassementItem = CType(1, Short)
        AppContext1.NbHeureParJour = New Decimal(New Integer() {800, 0, 0, 131072})
        AppContext1.NbJourMois = New Decimal(New Integer() {0, 0, 0, 0})
        AppContext1.NbJourSemaine = New Decimal(New Integer() {500, 0, 0, 131072})
        AppContext1.NbMoisAAfficher = 0
        AppContext1.NbPeriodeInJour = 0
        AppContext1.PeriodeFacturationEvt = CType(0, Short)
        AppContext1.RemarqueContratLoc = Nothing
        AppContext1.SamediEstJourOuvrer = False
        AppContext1.ShowPageCG = False
        AppContext1.ShowTelInFacture = False
        AppContext1.ShowTooltipEvt = False
        AppContext1.SizeImgConditionGeneral = 0
        AppContext1.SizeImgLogo = 0
        AppContext1.TauxAssuranceLoc = New Decimal(New Integer() {0, 0, 0, 0})
        AppContext1.UseLocationLiee = False
        AppContext1.UseProlongationAutoLoc = False
        AppContext1.VendrediEstJourOuvrer = True
        Me.CtrlImgPlanning.AppContext = AppContext1
        Me.CtrlImgPlanning.AutoScroll = True
        Me.CtrlImgPlanning.AutoScrollMinSize = New System.Drawing.Size(300, 300)
        Me.CtrlImgPlanning.BrushForCaseSelected = Nothing
        Me.CtrlImgPlanning.BrushForJourCaseTravail = Nothing
        Me.CtrlImgPlanning.BrushForJourNormalInBarreTitre = Nothing
        Me.CtrlImgPlanning.BrushForJourWeekendInBarreTitre = Nothing
        Me.CtrlImgPlanning.BrushForNomItem = Nothing
        Me.CtrlImgPlanning.BrushForNomMois = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageBarreEvent = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageCaseSelected = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageCodeChantier = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageJourNormalInBarreTitre = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageJourNormalInCaseTravail = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageJourWeekendInBarreTitre = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageJourWeekendInCaseTravail = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageLocationSelected = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageNomItem = Nothing
        Me.CtrlImgPlanning.BrushForRemplissageNomMois = Nothing
        Me.CtrlImgPlanning.BrushForTexteBarreEvent = Nothing
        Me.CtrlImgPlanning.BrushForTexteLocationSelected = Nothing
        Me.CtrlImgPlanning.CalendarSelectionStart = New Date(CType(0, Long))
        Me.CtrlImgPlanning.CurrentChantier = Nothing
        Me.CtrlImgPlanning.CurrentObjetSelected = Nothing
        Me.CtrlImgPlanning.CurrentParamCal1 = Nothing
        Me.CtrlImgPlanning.CurrentParamCal2 = Nothing
        Me.CtrlImgPlanning.DateDebutMois1 = New Date(CType(0, Long))
        Me.CtrlImgPlanning.DateDebutMois2 = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.CtrlImgPlanning.DateFinMois1 = New Date(1, 1, 31, 0, 0, 0, 0)
        Me.CtrlImgPlanning.DateFinMois2 = New Date(1, 2, 28, 0, 0, 0, 0)
        Me.CtrlImgPlanning.DernierJourAddNewLoc = Nothing
        Me.CtrlImgPlanning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlImgPlanning.EspaceEntreCalendrier = 0
        Me.CtrlImgPlanning.EspaceEntreChantier = 0
        Me.CtrlImgPlanning.FontForBarreEvent = Nothing
        Me.CtrlImgPlanning.FontForJourCaseTravail = Nothing
        Me.CtrlImgPlanning.FontForLettreHeure = Nothing
        Me.CtrlImgPlanning.FontForLettreJourNormal = Nothing
        Me.CtrlImgPlanning.FontForLettreJourWeekEnd = Nothing
        Me.CtrlImgPlanning.FontForLettreQuartHeure = Nothing
        Me.CtrlImgPlanning.FontForLocationSelected = Nothing
        Me.CtrlImgPlanning.FontForNomItem = Nothing
        Me.CtrlImgPlanning.FontForNomItemHorsLoc = Nothing
        Me.CtrlImgPlanning.FontForNomMois = Nothing
        Me.CtrlImgPlanning.FontForQtyItem = Nothing
        Me.CtrlImgPlanning.FormEstEnCoursUtilisation = True
        Me.CtrlImgPlanning.HauteurImgCalendrier = 1000
        Me.CtrlImgPlanning.HauteurLigneItem = 20
        Me.CtrlImgPlanning.HauteurLigneJourSemaine = 0!
        Me.CtrlImgPlanning.HauteurLigneNomJour = 0
        Me.CtrlImgPlanning.HauteurLigneNomMois = 20
        Me.CtrlImgPlanning.IdEventSelected = 0
        Me.CtrlImgPlanning.ImageCalendrierVierge = Nothing
        Me.CtrlImgPlanning.ImageCalendrierViergeCal1 = Nothing
        Me.CtrlImgPlanning.ImageCalendrierViergeCal2 = Nothing
        Me.CtrlImgPlanning.ImageSelectionElement = Nothing
        Me.CtrlImgPlanning.LargeurCaseHeure = 0
        Me.CtrlImgPlanning.LargeurCaseJour = 20
        Me.CtrlImgPlanning.LargeurImgCalendrier = 1000
        Me.CtrlImgPlanning.LargeurPeriodeDecompositionJour = 0
        Me.CtrlImgPlanning.ListAllAgence = Nothing
        Me.CtrlImgPlanning.ListAllItem = Nothing
        Me.CtrlImgPlanning.ListAllLienEvtItemCal1 = Nothing
        Me.CtrlImgPlanning.ListAllLienEvtItemCal2 = Nothing
        Me.CtrlImgPlanning.ListAllLienItemChantier = Nothing
        Me.CtrlImgPlanning.ListAllLocationPeriodeCal1 = Nothing
        Me.CtrlImgPlanning.ListAllLocationPeriodeCal2 = Nothing
        Me.CtrlImgPlanning.ListChantier = Nothing
        Me.CtrlImgPlanning.ListChantierAvecItem = CType(resources.GetObject("CtrlImgPlanning.ListChantierAvecItem"), galrarix.soltetia.CoreStd.ChantierList)
        Me.CtrlImgPlanning.ListJourFerie = Nothing
        Me.CtrlImgPlanning.Location = New System.Drawing.Point(0, 0)
        Me.CtrlImgPlanning.m_ImagePanneau = Nothing
        Me.CtrlImgPlanning.MargeX = 0
        Me.CtrlImgPlanning.MargeY = 0
        Me.CtrlImgPlanning.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlImgPlanning.ModeAffichagePlanning = CType(0, Short)
        Me.CtrlImgPlanning.Name = "CtrlImgPlanning"
        Me.CtrlImgPlanning.NbPeriodeInJour = 1
        Me.CtrlImgPlanning.NbPlanningAAfficher = 1
        Me.CtrlImgPlanning.NHauteurLigneJourSemaine = 0!
        Me.CtrlImgPlanning.PenForBarreEvent = Nothing
        Me.CtrlImgPlanning.PenForCaseSelected = Nothing
        Me.CtrlImgPlanning.PenForJourCaseDeTravail = Nothing
        Me.CtrlImgPlanning.PenForJourNormal = Nothing
        Me.CtrlImgPlanning.PenForJourWeekEnd = Nothing
        Me.CtrlImgPlanning.PenForLocationSelected = Nothing
        Me.CtrlImgPlanning.PenForNomItem = Nothing
        Me.CtrlImgPlanning.PenforNomMois = Nothing
        Me.CtrlImgPlanning.PremierJourAddNewLoc = Nothing
        Me.CtrlImgPlanning.RestrictionAffichageIdAgence = 0
        Me.CtrlImgPlanning.RestrictionAffichageIdChantier = 0
        Me.CtrlImgPlanning.RestrictionAffichageIdGroupItem = 0
        Me.CtrlImgPlanning.RestrictionAffichageIdItem = 0
        Me.CtrlImgPlanning.RestrictionAffichageItemImmat = ""
        Me.CtrlImgPlanning.RestrictionAffichageItemRef = ""
        Me.CtrlImgPlanning.RestrictionAffichageMotCle = ""
        Me.CtrlImgPlanning.Size = New System.Drawing.Size(1140, 418)
        Me.CtrlImgPlanning.TabIndex = 0
        '
        'splitcontainer2
        '
        Me.splitcontainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splitcontainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitcontainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitcontainer2.Location = New System.Drawing.Point(0, 0)
        Me.splitcontainer2.Name = "splitcontainer2"
        '
        'splitcontainer2.Panel1
        '
        Me.splitcontainer2.Panel1.Controls.Add(Me.elementhost1)
        '
        'splitcontainer2.Panel2
        '
        Me.splitcontainer2.Panel2.Controls.Add(Me.splitcontainer3)
        Me.splitcontainer2.Size = New System.Drawing.Size(1140, 187)
        Me.splitcontainer2.SplitterDistance = 450
        Me.splitcontainer2.TabIndex = 6
        '
        'elementhost1
        '
        Me.elementhost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.elementhost1.Location = New System.Drawing.Point(0, 0)
        Me.elementhost1.Name = "elementhost1"
        Me.elementhost1.Size = New System.Drawing.Size(448, 185)
        Me.elementhost1.TabIndex = 8
        Me.elementhost1.Text = "elementhost1"
        Me.elementhost1.Child = Me.ctrlcalandarwpf1
        '
        'splitcontainer3
        '
        Me.splitcontainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.splitcontainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitcontainer3.Location = New System.Drawing.Point(0, 0)
        Me.splitcontainer3.Name = "splitcontainer3"
        '
        'splitcontainer3.Panel1
        '
        Me.splitcontainer3.Panel1.Controls.Add(Me.pnlongletcontainer)
        '
        'splitcontainer3.Panel2
        '
        Me.splitcontainer3.Panel2.Controls.Add(Me.btnminimizepanel)
        Me.splitcontainer3.Panel2.Controls.Add(Me.btnmaximisepanel)
        Me.splitcontainer3.Size = New System.Drawing.Size(686, 187)
        Me.splitcontainer3.SplitterDistance = 657
        Me.splitcontainer3.TabIndex = 0
        '
        'pnlongletcontainer
        '
        Me.pnlongletcontainer.Controls.Add(Me.ctrlonglets1)
        Me.pnlongletcontainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlongletcontainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlongletcontainer.Name = "pnlongletcontainer"
        Me.pnlongletcontainer.Size = New System.Drawing.Size(655, 185)
        Me.pnlongletcontainer.TabIndex = 0
        '
        'ctrlonglets1
        '
        Me.ctrlonglets1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctrlonglets1.AppContext = Nothing
        Me.ctrlonglets1.Location = New System.Drawing.Point(0, 0)
        Me.ctrlonglets1.Margin = New System.Windows.Forms.Padding(4)
        Me.ctrlonglets1.Name = "ctrlonglets1"
        Me.ctrlonglets1.OngletActif = 0
        Me.ctrlonglets1.Size = New System.Drawing.Size(655, 185)
        Me.ctrlonglets1.TabIndex = 0
        '
        'btnminimizepanel
        '
        Me.btnminimizepanel.Image = My.Resources.Resources.fleche_bas_16
        Me.btnminimizepanel.Location = New System.Drawing.Point(4, 2)
        Me.btnminimizepanel.Name = "btnminimizepanel"
        Me.btnminimizepanel.Size = New System.Drawing.Size(18, 14)
        Me.btnminimizepanel.TabIndex = 7
        Me.btnminimizepanel.UseVisualStyleBackColor = True
        '
        'btnmaximisepanel
        '
        Me.btnmaximisepanel.Image = My.Resources.Resources.fleche_haut_16
        Me.btnmaximisepanel.Location = New System.Drawing.Point(4, 2)
        Me.btnmaximisepanel.Name = "btnmaximisepanel"
        Me.btnmaximisepanel.Size = New System.Drawing.Size(18, 14)
        Me.btnmaximisepanel.TabIndex = 6
        Me.btnmaximisepanel.UseVisualStyleBackColor = True
        '
        'FrmContainerPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1144, 617)
        Me.Controls.Add(Me.splitcontainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmContainerPrincipal"
        Me.Text = "frmcontainerplng"
        Me.splitcontainer1.Panel1.ResumeLayout(False)
        Me.splitcontainer1.Panel2.ResumeLayout(False)
        CType(Me.splitcontainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitcontainer1.ResumeLayout(False)
        Me.splitcontainer2.Panel1.ResumeLayout(False)
        Me.splitcontainer2.Panel2.ResumeLayout(False)
        CType(Me.splitcontainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitcontainer2.ResumeLayout(False)
        Me.splitcontainer3.Panel1.ResumeLayout(False)
        Me.splitcontainer3.Panel2.ResumeLayout(False)
        CType(Me.splitcontainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitcontainer3.ResumeLayout(False)
        Me.pnlongletcontainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents splitcontainer1 As SplitContainer
    Friend WithEvents splitcontainer2 As SplitContainer
    Friend WithEvents pnlongletcontainer As Panel
    Friend WithEvents splitcontainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ctrlonglets1 As CtrlOnglets
    Friend WithEvents btnmaximisepanel As Button
    Friend WithEvents btnminimizepanel As Button
    Friend WithEvents elementhost1 As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents ctrlcalandarwpf1 As galrarix.soltetia.UiLibForm.CtrlCalendarWPF
    Friend WithEvents CtrlImgPlanning As CtrlImgPlanningMensuelMulti

End Class
