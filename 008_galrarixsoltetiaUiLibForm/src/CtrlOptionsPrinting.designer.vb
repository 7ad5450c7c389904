Partial Class CtrlOptionsPrinting
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Forms
    'Elle peut être modifiée à l'aide du Concepteur Windows Forms.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtTitreP1 = New System.Windows.Forms.TextBox()
        Me.lblTitreP1 = New System.Windows.Forms.Label()
        Me.ChkImprimeRectoVerso = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeCG = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeLogo = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSemaineTravail = New System.Windows.Forms.GroupBox()
        Me.ChkLundiEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkMardiEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkMercrediEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkJeudiEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkVendrediEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkSamediEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.ChkDimancheEstOuvrer = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtNumContratManuel = New System.Windows.Forms.TextBox()
        Me.RadioNumContratManuel = New System.Windows.Forms.RadioButton()
        Me.RadioNumContratAucun = New System.Windows.Forms.RadioButton()
        Me.RadioNumContratAuto = New System.Windows.Forms.RadioButton()
        Me.chkForceMajlogoCG = New System.Windows.Forms.CheckBox()
        Me.GroupBoxLogoCG = New System.Windows.Forms.GroupBox()
        Me.btnConditionGeneral = New System.Windows.Forms.Button()
        Me.lblCheminLogo = New System.Windows.Forms.Label()
        Me.txtCheminLogo = New System.Windows.Forms.TextBox()
        Me.txtCheminCG = New System.Windows.Forms.TextBox()
        Me.lblCheminCG = New System.Windows.Forms.Label()
        Me.BtnLogo = New System.Windows.Forms.Button()
        Me.ChkNumContratDansTitre = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxLLD = New System.Windows.Forms.GroupBox()
        Me.RadioLLD_LoyerSuivant = New System.Windows.Forms.RadioButton()
        Me.RadioLLD_1erLoyer = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DTP_HeureFinJournee = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.DTP_HeureDebutJournee = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChkImprimeBlocSignClient = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocAccessoire = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocLivraison = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocComplement = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeDateEdition = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocSignEntreprise = New System.Windows.Forms.CheckBox()
        Me.ChkImpInfoSociete = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocObservation = New System.Windows.Forms.CheckBox()
        Me.ChkImprimeBlocLocation = New System.Windows.Forms.CheckBox()
        Me.lblHauteurEnteteUnite = New System.Windows.Forms.Label()
        Me.lblTitreP2 = New System.Windows.Forms.Label()
        Me.txtTitreP2 = New System.Windows.Forms.TextBox()
        Me.txtHauteurEntete = New System.Windows.Forms.TextBox()
        Me.lblHauteurEntete = New System.Windows.Forms.Label()
        Me.txtTitreP3 = New System.Windows.Forms.TextBox()
        Me.lblTitreP3 = New System.Windows.Forms.Label()
        Me.CboModeleDocPrinting1 = New galrarix.soltetia.UiLibForm.cboModeleDocPrinting()
        Me.lblTypeDoc = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBoxBlocElementLouer = New System.Windows.Forms.GroupBox()
        Me.txtTitreBlocElemLouer = New System.Windows.Forms.TextBox()
        Me.lblTitreBlocElemLouer = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol10 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol11 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol12 = New System.Windows.Forms.Label()
        Me.txtTitreElemLouerCol12 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol11 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol10 = New System.Windows.Forms.TextBox()
        Me.chkElemLouerShowCol12 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol11 = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEnteteCol3_4 = New System.Windows.Forms.TextBox()
        Me.txtEnteteCol5_6 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkElemLouerShowCol2 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol3 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol10 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol9 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol8 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol4 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol5 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol7 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol6 = New System.Windows.Forms.CheckBox()
        Me.chkElemLouerShowCol1 = New System.Windows.Forms.CheckBox()
        Me.lblTitreElemLouerCol9 = New System.Windows.Forms.Label()
        Me.txtTitreElemLouerCol4 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol5 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol6 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol7 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol8 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol9 = New System.Windows.Forms.TextBox()
        Me.txtTitreElemLouerCol1 = New System.Windows.Forms.TextBox()
        Me.lblTitreElemLouerCol1 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol4 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol5 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol6 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol7 = New System.Windows.Forms.Label()
        Me.lblTitreElemLouerCol8 = New System.Windows.Forms.Label()
        Me.txtTitreElemLouerCol3 = New System.Windows.Forms.TextBox()
        Me.lblTitreElemLouerCol3 = New System.Windows.Forms.Label()
        Me.txtTitreElemLouerCol2 = New System.Windows.Forms.TextBox()
        Me.lblTitreElemLouerCol2 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTextSsTitreSignature = New System.Windows.Forms.TextBox()
        Me.txtTitreBlocSign4 = New System.Windows.Forms.TextBox()
        Me.txtTitreBlocSign3 = New System.Windows.Forms.TextBox()
        Me.txtTitreBlocSign2 = New System.Windows.Forms.TextBox()
        Me.txtTitreBlocSign1 = New System.Windows.Forms.TextBox()
        Me.lblTitreBlocSign4 = New System.Windows.Forms.Label()
        Me.lblTitreBlocSign3 = New System.Windows.Forms.Label()
        Me.lblTitreBlocSign2 = New System.Windows.Forms.Label()
        Me.txtTextL3C2 = New System.Windows.Forms.TextBox()
        Me.txtTextL3C1 = New System.Windows.Forms.TextBox()
        Me.txtTextL2C2 = New System.Windows.Forms.TextBox()
        Me.txtTextL2C1 = New System.Windows.Forms.TextBox()
        Me.txtSsTitreCol2 = New System.Windows.Forms.TextBox()
        Me.lblSsTitreCol2 = New System.Windows.Forms.Label()
        Me.txtSsTitreCol1 = New System.Windows.Forms.TextBox()
        Me.lblTitreBlocSign1 = New System.Windows.Forms.Label()
        Me.lblTextSsTitreSignature = New System.Windows.Forms.Label()
        Me.lblTextL2C1 = New System.Windows.Forms.Label()
        Me.lblTextL2C2 = New System.Windows.Forms.Label()
        Me.lblTextL3C1 = New System.Windows.Forms.Label()
        Me.lblTextL3C2 = New System.Windows.Forms.Label()
        Me.lblSsTitreCol1 = New System.Windows.Forms.Label()
        Me.txtTitreBlocObservation = New System.Windows.Forms.TextBox()
        Me.lblTitreBlocObservation = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkImprimRemarque = New System.Windows.Forms.CheckBox()
        Me.txtRemarqueLibre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSaveModele = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.CboModeleOptionsPrinting1 = New galrarix.soltetia.UiLibForm.cboModeleOptionsPrinting()
        Me.GroupBoxSemaineTravail.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxLogoCG.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBoxLLD.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBoxBlocElementLouer.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTitreP1
        '
        Me.txtTitreP1.Location = New System.Drawing.Point(140, 38)
        Me.txtTitreP1.Name = "txtTitreP1"
        Me.txtTitreP1.Size = New System.Drawing.Size(320, 20)
        Me.txtTitreP1.TabIndex = 1
        '
        'lblTitreP1
        '
        Me.lblTitreP1.AutoSize = True
        Me.lblTitreP1.Location = New System.Drawing.Point(63, 41)
        Me.lblTitreP1.Name = "lblTitreP1"
        Me.lblTitreP1.Size = New System.Drawing.Size(64, 13)
        Me.lblTitreP1.TabIndex = 10
        Me.lblTitreP1.Text = "Titre page 1"
        '
        'ChkImprimeRectoVerso
        '
        Me.ChkImprimeRectoVerso.AutoSize = True
        Me.ChkImprimeRectoVerso.Location = New System.Drawing.Point(489, 45)
        Me.ChkImprimeRectoVerso.Name = "ChkImprimeRectoVerso"
        Me.ChkImprimeRectoVerso.Size = New System.Drawing.Size(132, 17)
        Me.ChkImprimeRectoVerso.TabIndex = 8
        Me.ChkImprimeRectoVerso.Text = "Impression recto verso"
        Me.ChkImprimeRectoVerso.UseVisualStyleBackColor = True
        '
        'ChkImprimeCG
        '
        Me.ChkImprimeCG.AutoSize = True
        Me.ChkImprimeCG.Location = New System.Drawing.Point(21, 250)
        Me.ChkImprimeCG.Name = "ChkImprimeCG"
        Me.ChkImprimeCG.Size = New System.Drawing.Size(168, 17)
        Me.ChkImprimeCG.TabIndex = 10
        Me.ChkImprimeCG.Text = "Imprimer Conditions Générales"
        Me.ChkImprimeCG.UseVisualStyleBackColor = True
        '
        'ChkImprimeLogo
        '
        Me.ChkImprimeLogo.AutoSize = True
        Me.ChkImprimeLogo.Location = New System.Drawing.Point(21, 20)
        Me.ChkImprimeLogo.Name = "ChkImprimeLogo"
        Me.ChkImprimeLogo.Size = New System.Drawing.Size(134, 17)
        Me.ChkImprimeLogo.TabIndex = 9
        Me.ChkImprimeLogo.Text = "Imprimer Logo (en-tête)"
        Me.ChkImprimeLogo.UseVisualStyleBackColor = True
        '
        'GroupBoxSemaineTravail
        '
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkLundiEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkMardiEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkMercrediEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkJeudiEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkVendrediEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkSamediEstOuvrer)
        Me.GroupBoxSemaineTravail.Controls.Add(Me.ChkDimancheEstOuvrer)
        Me.GroupBoxSemaineTravail.Location = New System.Drawing.Point(6, 89)
        Me.GroupBoxSemaineTravail.Name = "GroupBoxSemaineTravail"
        Me.GroupBoxSemaineTravail.Size = New System.Drawing.Size(418, 63)
        Me.GroupBoxSemaineTravail.TabIndex = 17
        Me.GroupBoxSemaineTravail.TabStop = False
        Me.GroupBoxSemaineTravail.Text = "Jours à prendre en compte pour la facturation"
        '
        'ChkLundiEstOuvrer
        '
        Me.ChkLundiEstOuvrer.AutoSize = True
        Me.ChkLundiEstOuvrer.Checked = True
        Me.ChkLundiEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkLundiEstOuvrer.Location = New System.Drawing.Point(6, 29)
        Me.ChkLundiEstOuvrer.Name = "ChkLundiEstOuvrer"
        Me.ChkLundiEstOuvrer.Size = New System.Drawing.Size(40, 17)
        Me.ChkLundiEstOuvrer.TabIndex = 0
        Me.ChkLundiEstOuvrer.Text = "lun"
        Me.ChkLundiEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkMardiEstOuvrer
        '
        Me.ChkMardiEstOuvrer.AutoSize = True
        Me.ChkMardiEstOuvrer.Checked = True
        Me.ChkMardiEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMardiEstOuvrer.Location = New System.Drawing.Point(49, 29)
        Me.ChkMardiEstOuvrer.Name = "ChkMardiEstOuvrer"
        Me.ChkMardiEstOuvrer.Size = New System.Drawing.Size(43, 17)
        Me.ChkMardiEstOuvrer.TabIndex = 1
        Me.ChkMardiEstOuvrer.Text = "mar"
        Me.ChkMardiEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkMercrediEstOuvrer
        '
        Me.ChkMercrediEstOuvrer.AutoSize = True
        Me.ChkMercrediEstOuvrer.Checked = True
        Me.ChkMercrediEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMercrediEstOuvrer.Location = New System.Drawing.Point(98, 29)
        Me.ChkMercrediEstOuvrer.Name = "ChkMercrediEstOuvrer"
        Me.ChkMercrediEstOuvrer.Size = New System.Drawing.Size(43, 17)
        Me.ChkMercrediEstOuvrer.TabIndex = 2
        Me.ChkMercrediEstOuvrer.Text = "mer"
        Me.ChkMercrediEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkJeudiEstOuvrer
        '
        Me.ChkJeudiEstOuvrer.AutoSize = True
        Me.ChkJeudiEstOuvrer.Checked = True
        Me.ChkJeudiEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkJeudiEstOuvrer.Location = New System.Drawing.Point(147, 29)
        Me.ChkJeudiEstOuvrer.Name = "ChkJeudiEstOuvrer"
        Me.ChkJeudiEstOuvrer.Size = New System.Drawing.Size(40, 17)
        Me.ChkJeudiEstOuvrer.TabIndex = 3
        Me.ChkJeudiEstOuvrer.Text = "jeu"
        Me.ChkJeudiEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkVendrediEstOuvrer
        '
        Me.ChkVendrediEstOuvrer.AutoSize = True
        Me.ChkVendrediEstOuvrer.Checked = True
        Me.ChkVendrediEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkVendrediEstOuvrer.Location = New System.Drawing.Point(193, 29)
        Me.ChkVendrediEstOuvrer.Name = "ChkVendrediEstOuvrer"
        Me.ChkVendrediEstOuvrer.Size = New System.Drawing.Size(44, 17)
        Me.ChkVendrediEstOuvrer.TabIndex = 12
        Me.ChkVendrediEstOuvrer.Text = "ven"
        Me.ChkVendrediEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkSamediEstOuvrer
        '
        Me.ChkSamediEstOuvrer.AutoSize = True
        Me.ChkSamediEstOuvrer.Checked = True
        Me.ChkSamediEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSamediEstOuvrer.Location = New System.Drawing.Point(243, 29)
        Me.ChkSamediEstOuvrer.Name = "ChkSamediEstOuvrer"
        Me.ChkSamediEstOuvrer.Size = New System.Drawing.Size(45, 17)
        Me.ChkSamediEstOuvrer.TabIndex = 4
        Me.ChkSamediEstOuvrer.Text = "sam"
        Me.ChkSamediEstOuvrer.UseVisualStyleBackColor = True
        '
        'ChkDimancheEstOuvrer
        '
        Me.ChkDimancheEstOuvrer.AutoSize = True
        Me.ChkDimancheEstOuvrer.Checked = True
        Me.ChkDimancheEstOuvrer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkDimancheEstOuvrer.Location = New System.Drawing.Point(295, 29)
        Me.ChkDimancheEstOuvrer.Name = "ChkDimancheEstOuvrer"
        Me.ChkDimancheEstOuvrer.Size = New System.Drawing.Size(42, 17)
        Me.ChkDimancheEstOuvrer.TabIndex = 5
        Me.ChkDimancheEstOuvrer.Text = "dim"
        Me.ChkDimancheEstOuvrer.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(13, 50)
        Me.TabControl1.MinimumSize = New System.Drawing.Size(627, 473)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(709, 517)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.chkForceMajlogoCG)
        Me.TabPage1.Controls.Add(Me.GroupBoxLogoCG)
        Me.TabPage1.Controls.Add(Me.ChkNumContratDansTitre)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.lblHauteurEnteteUnite)
        Me.TabPage1.Controls.Add(Me.lblTitreP2)
        Me.TabPage1.Controls.Add(Me.txtTitreP2)
        Me.TabPage1.Controls.Add(Me.txtHauteurEntete)
        Me.TabPage1.Controls.Add(Me.lblHauteurEntete)
        Me.TabPage1.Controls.Add(Me.txtTitreP3)
        Me.TabPage1.Controls.Add(Me.lblTitreP3)
        Me.TabPage1.Controls.Add(Me.CboModeleDocPrinting1)
        Me.TabPage1.Controls.Add(Me.lblTypeDoc)
        Me.TabPage1.Controls.Add(Me.ChkImprimeRectoVerso)
        Me.TabPage1.Controls.Add(Me.txtTitreP1)
        Me.TabPage1.Controls.Add(Me.lblTitreP1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(701, 491)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Paramètres globaux"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtNumContratManuel)
        Me.GroupBox2.Controls.Add(Me.RadioNumContratManuel)
        Me.GroupBox2.Controls.Add(Me.RadioNumContratAucun)
        Me.GroupBox2.Controls.Add(Me.RadioNumContratAuto)
        Me.GroupBox2.Location = New System.Drawing.Point(247, 421)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(430, 63)
        Me.GroupBox2.TabIndex = 69
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "N° de contrat"
        '
        'TxtNumContratManuel
        '
        Me.TxtNumContratManuel.Location = New System.Drawing.Point(173, 28)
        Me.TxtNumContratManuel.MaxLength = 6
        Me.TxtNumContratManuel.Name = "TxtNumContratManuel"
        Me.TxtNumContratManuel.Size = New System.Drawing.Size(130, 20)
        Me.TxtNumContratManuel.TabIndex = 62
        '
        'RadioNumContratManuel
        '
        Me.RadioNumContratManuel.AutoSize = True
        Me.RadioNumContratManuel.Location = New System.Drawing.Point(96, 29)
        Me.RadioNumContratManuel.Name = "RadioNumContratManuel"
        Me.RadioNumContratManuel.Size = New System.Drawing.Size(74, 17)
        Me.RadioNumContratManuel.TabIndex = 3
        Me.RadioNumContratManuel.Text = "N° manuel"
        Me.RadioNumContratManuel.UseVisualStyleBackColor = True
        '
        'RadioNumContratAucun
        '
        Me.RadioNumContratAucun.AutoSize = True
        Me.RadioNumContratAucun.Location = New System.Drawing.Point(328, 29)
        Me.RadioNumContratAucun.Name = "RadioNumContratAucun"
        Me.RadioNumContratAucun.Size = New System.Drawing.Size(73, 17)
        Me.RadioNumContratAucun.TabIndex = 2
        Me.RadioNumContratAucun.Text = "Pas de N°"
        Me.RadioNumContratAucun.UseVisualStyleBackColor = True
        '
        'RadioNumContratAuto
        '
        Me.RadioNumContratAuto.AutoSize = True
        Me.RadioNumContratAuto.Checked = True
        Me.RadioNumContratAuto.Location = New System.Drawing.Point(12, 29)
        Me.RadioNumContratAuto.Name = "RadioNumContratAuto"
        Me.RadioNumContratAuto.Size = New System.Drawing.Size(61, 17)
        Me.RadioNumContratAuto.TabIndex = 1
        Me.RadioNumContratAuto.TabStop = True
        Me.RadioNumContratAuto.Text = "N° auto"
        Me.RadioNumContratAuto.UseVisualStyleBackColor = True
        '
        'chkForceMajlogoCG
        '
        Me.chkForceMajlogoCG.AutoSize = True
        Me.chkForceMajlogoCG.Location = New System.Drawing.Point(23, 122)
        Me.chkForceMajlogoCG.Name = "chkForceMajlogoCG"
        Me.chkForceMajlogoCG.Size = New System.Drawing.Size(123, 17)
        Me.chkForceMajlogoCG.TabIndex = 68
        Me.chkForceMajlogoCG.Text = "Changer Logo et CG"
        Me.chkForceMajlogoCG.UseVisualStyleBackColor = True
        '
        'GroupBoxLogoCG
        '
        Me.GroupBoxLogoCG.Controls.Add(Me.btnConditionGeneral)
        Me.GroupBoxLogoCG.Controls.Add(Me.lblCheminLogo)
        Me.GroupBoxLogoCG.Controls.Add(Me.txtCheminLogo)
        Me.GroupBoxLogoCG.Controls.Add(Me.txtCheminCG)
        Me.GroupBoxLogoCG.Controls.Add(Me.lblCheminCG)
        Me.GroupBoxLogoCG.Controls.Add(Me.BtnLogo)
        Me.GroupBoxLogoCG.Enabled = False
        Me.GroupBoxLogoCG.Location = New System.Drawing.Point(20, 120)
        Me.GroupBoxLogoCG.Name = "GroupBoxLogoCG"
        Me.GroupBoxLogoCG.Size = New System.Drawing.Size(651, 67)
        Me.GroupBoxLogoCG.TabIndex = 67
        Me.GroupBoxLogoCG.TabStop = False
        '
        'btnConditionGeneral
        '
        Me.btnConditionGeneral.Location = New System.Drawing.Point(570, 38)
        Me.btnConditionGeneral.Name = "btnConditionGeneral"
        Me.btnConditionGeneral.Size = New System.Drawing.Size(75, 23)
        Me.btnConditionGeneral.TabIndex = 50
        Me.btnConditionGeneral.Text = "Parcourir"
        Me.btnConditionGeneral.UseVisualStyleBackColor = True
        '
        'lblCheminLogo
        '
        Me.lblCheminLogo.AutoSize = True
        Me.lblCheminLogo.Location = New System.Drawing.Point(133, 17)
        Me.lblCheminLogo.Name = "lblCheminLogo"
        Me.lblCheminLogo.Size = New System.Drawing.Size(34, 13)
        Me.lblCheminLogo.TabIndex = 52
        Me.lblCheminLogo.Text = "Logo "
        '
        'txtCheminLogo
        '
        Me.txtCheminLogo.Location = New System.Drawing.Point(180, 14)
        Me.txtCheminLogo.Name = "txtCheminLogo"
        Me.txtCheminLogo.Size = New System.Drawing.Size(384, 20)
        Me.txtCheminLogo.TabIndex = 47
        '
        'txtCheminCG
        '
        Me.txtCheminCG.Location = New System.Drawing.Point(180, 40)
        Me.txtCheminCG.Name = "txtCheminCG"
        Me.txtCheminCG.Size = New System.Drawing.Size(384, 20)
        Me.txtCheminCG.TabIndex = 49
        '
        'lblCheminCG
        '
        Me.lblCheminCG.Location = New System.Drawing.Point(65, 40)
        Me.lblCheminCG.Name = "lblCheminCG"
        Me.lblCheminCG.Size = New System.Drawing.Size(114, 21)
        Me.lblCheminCG.TabIndex = 51
        Me.lblCheminCG.Text = "Conditions Générales"
        '
        'BtnLogo
        '
        Me.BtnLogo.Location = New System.Drawing.Point(570, 14)
        Me.BtnLogo.Name = "BtnLogo"
        Me.BtnLogo.Size = New System.Drawing.Size(75, 23)
        Me.BtnLogo.TabIndex = 48
        Me.BtnLogo.Text = "Parcourir"
        Me.BtnLogo.UseVisualStyleBackColor = True
        '
        'ChkNumContratDansTitre
        '
        Me.ChkNumContratDansTitre.Location = New System.Drawing.Point(489, 64)
        Me.ChkNumContratDansTitre.Name = "ChkNumContratDansTitre"
        Me.ChkNumContratDansTitre.Size = New System.Drawing.Size(188, 42)
        Me.ChkNumContratDansTitre.TabIndex = 66
        Me.ChkNumContratDansTitre.Text = "Renseigner le n° de contrat dans le titre des pages"
        Me.ChkNumContratDansTitre.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBoxLLD)
        Me.GroupBox6.Controls.Add(Me.GroupBoxSemaineTravail)
        Me.GroupBox6.Controls.Add(Me.GroupBox1)
        Me.GroupBox6.Location = New System.Drawing.Point(247, 194)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(430, 221)
        Me.GroupBox6.TabIndex = 65
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Facturation"
        '
        'GroupBoxLLD
        '
        Me.GroupBoxLLD.Controls.Add(Me.RadioLLD_LoyerSuivant)
        Me.GroupBoxLLD.Controls.Add(Me.RadioLLD_1erLoyer)
        Me.GroupBoxLLD.Enabled = False
        Me.GroupBoxLLD.Location = New System.Drawing.Point(6, 29)
        Me.GroupBoxLLD.Name = "GroupBoxLLD"
        Me.GroupBoxLLD.Size = New System.Drawing.Size(418, 54)
        Me.GroupBoxLLD.TabIndex = 59
        Me.GroupBoxLLD.TabStop = False
        Me.GroupBoxLLD.Text = "Location LLD"
        '
        'RadioLLD_LoyerSuivant
        '
        Me.RadioLLD_LoyerSuivant.AutoSize = True
        Me.RadioLLD_LoyerSuivant.Location = New System.Drawing.Point(218, 19)
        Me.RadioLLD_LoyerSuivant.Name = "RadioLLD_LoyerSuivant"
        Me.RadioLLD_LoyerSuivant.Size = New System.Drawing.Size(151, 17)
        Me.RadioLLD_LoyerSuivant.TabIndex = 1
        Me.RadioLLD_LoyerSuivant.TabStop = True
        Me.RadioLLD_LoyerSuivant.Text = "Facturer un loyer classique"
        Me.RadioLLD_LoyerSuivant.UseVisualStyleBackColor = True
        '
        'RadioLLD_1erLoyer
        '
        Me.RadioLLD_1erLoyer.AutoSize = True
        Me.RadioLLD_1erLoyer.Checked = True
        Me.RadioLLD_1erLoyer.Location = New System.Drawing.Point(77, 19)
        Me.RadioLLD_1erLoyer.Name = "RadioLLD_1erLoyer"
        Me.RadioLLD_1erLoyer.Size = New System.Drawing.Size(118, 17)
        Me.RadioLLD_1erLoyer.TabIndex = 0
        Me.RadioLLD_1erLoyer.TabStop = True
        Me.RadioLLD_1erLoyer.Text = "Facturer le 1er loyer"
        Me.RadioLLD_1erLoyer.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DTP_HeureFinJournee)
        Me.GroupBox1.Controls.Add(Me.DTP_HeureDebutJournee)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(418, 63)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Horaires Facturables"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(120, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(235, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "* La demi journée sera le milieu de ces 2 horaires"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Heure début"
        '
        'DTP_HeureFinJournee
        '
        Me.DTP_HeureFinJournee.DTP_DateWidth = 0
        Me.DTP_HeureFinJournee.DTP_TimeWidth = 0
        Me.DTP_HeureFinJournee.Location = New System.Drawing.Point(264, 35)
        Me.DTP_HeureFinJournee.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureFinJournee.ModeDateSeule = False
        Me.DTP_HeureFinJournee.ModeHeureSeul = False
        Me.DTP_HeureFinJournee.Name = "DTP_HeureFinJournee"
        Me.DTP_HeureFinJournee.ShowUpDownDate = False
        Me.DTP_HeureFinJournee.ShowUpDownTime = True
        Me.DTP_HeureFinJournee.Size = New System.Drawing.Size(105, 22)
        Me.DTP_HeureFinJournee.TabIndex = 15
        Me.DTP_HeureFinJournee.TypeFormatDate = Nothing
        Me.DTP_HeureFinJournee.TypeFormatTime = Nothing
        '
        'DTP_HeureDebutJournee
        '
        Me.DTP_HeureDebutJournee.DTP_DateWidth = 0
        Me.DTP_HeureDebutJournee.DTP_TimeWidth = 0
        Me.DTP_HeureDebutJournee.Location = New System.Drawing.Point(93, 35)
        Me.DTP_HeureDebutJournee.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureDebutJournee.ModeDateSeule = False
        Me.DTP_HeureDebutJournee.ModeHeureSeul = False
        Me.DTP_HeureDebutJournee.Name = "DTP_HeureDebutJournee"
        Me.DTP_HeureDebutJournee.ShowUpDownDate = False
        Me.DTP_HeureDebutJournee.ShowUpDownTime = True
        Me.DTP_HeureDebutJournee.Size = New System.Drawing.Size(109, 22)
        Me.DTP_HeureDebutJournee.TabIndex = 14
        Me.DTP_HeureDebutJournee.TypeFormatDate = Nothing
        Me.DTP_HeureDebutJournee.TypeFormatTime = Nothing
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Heure fin"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocSignClient)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocAccessoire)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeCG)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeLogo)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocLivraison)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocComplement)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeDateEdition)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocSignEntreprise)
        Me.GroupBox5.Controls.Add(Me.ChkImpInfoSociete)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocObservation)
        Me.GroupBox5.Controls.Add(Me.ChkImprimeBlocLocation)
        Me.GroupBox5.Location = New System.Drawing.Point(20, 194)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(212, 290)
        Me.GroupBox5.TabIndex = 64
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Eléments du document"
        '
        'ChkImprimeBlocSignClient
        '
        Me.ChkImprimeBlocSignClient.AutoSize = True
        Me.ChkImprimeBlocSignClient.Location = New System.Drawing.Point(21, 181)
        Me.ChkImprimeBlocSignClient.Name = "ChkImprimeBlocSignClient"
        Me.ChkImprimeBlocSignClient.Size = New System.Drawing.Size(166, 17)
        Me.ChkImprimeBlocSignClient.TabIndex = 14
        Me.ChkImprimeBlocSignClient.Text = "Imprimer Bloc Signature Client"
        Me.ChkImprimeBlocSignClient.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocAccessoire
        '
        Me.ChkImprimeBlocAccessoire.AutoSize = True
        Me.ChkImprimeBlocAccessoire.Location = New System.Drawing.Point(21, 112)
        Me.ChkImprimeBlocAccessoire.Name = "ChkImprimeBlocAccessoire"
        Me.ChkImprimeBlocAccessoire.Size = New System.Drawing.Size(149, 17)
        Me.ChkImprimeBlocAccessoire.TabIndex = 63
        Me.ChkImprimeBlocAccessoire.Text = "Imprimer Bloc Accessoires"
        Me.ChkImprimeBlocAccessoire.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocLivraison
        '
        Me.ChkImprimeBlocLivraison.AutoSize = True
        Me.ChkImprimeBlocLivraison.Location = New System.Drawing.Point(21, 135)
        Me.ChkImprimeBlocLivraison.Name = "ChkImprimeBlocLivraison"
        Me.ChkImprimeBlocLivraison.Size = New System.Drawing.Size(134, 17)
        Me.ChkImprimeBlocLivraison.TabIndex = 12
        Me.ChkImprimeBlocLivraison.Text = "Imprimer Bloc Livraison"
        Me.ChkImprimeBlocLivraison.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocComplement
        '
        Me.ChkImprimeBlocComplement.AutoSize = True
        Me.ChkImprimeBlocComplement.Enabled = False
        Me.ChkImprimeBlocComplement.Location = New System.Drawing.Point(21, 158)
        Me.ChkImprimeBlocComplement.Name = "ChkImprimeBlocComplement"
        Me.ChkImprimeBlocComplement.Size = New System.Drawing.Size(155, 17)
        Me.ChkImprimeBlocComplement.TabIndex = 13
        Me.ChkImprimeBlocComplement.Text = "Imprimer Bloc Compléments"
        Me.ChkImprimeBlocComplement.UseVisualStyleBackColor = True
        '
        'ChkImprimeDateEdition
        '
        Me.ChkImprimeDateEdition.AutoSize = True
        Me.ChkImprimeDateEdition.Location = New System.Drawing.Point(21, 43)
        Me.ChkImprimeDateEdition.Name = "ChkImprimeDateEdition"
        Me.ChkImprimeDateEdition.Size = New System.Drawing.Size(168, 17)
        Me.ChkImprimeDateEdition.TabIndex = 59
        Me.ChkImprimeDateEdition.Text = "Imprimer Date Edition (en-tête)"
        Me.ChkImprimeDateEdition.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocSignEntreprise
        '
        Me.ChkImprimeBlocSignEntreprise.AutoSize = True
        Me.ChkImprimeBlocSignEntreprise.Location = New System.Drawing.Point(21, 204)
        Me.ChkImprimeBlocSignEntreprise.Name = "ChkImprimeBlocSignEntreprise"
        Me.ChkImprimeBlocSignEntreprise.Size = New System.Drawing.Size(187, 17)
        Me.ChkImprimeBlocSignEntreprise.TabIndex = 15
        Me.ChkImprimeBlocSignEntreprise.Text = "Imprimer Bloc Signature Entreprise"
        Me.ChkImprimeBlocSignEntreprise.UseVisualStyleBackColor = True
        '
        'ChkImpInfoSociete
        '
        Me.ChkImpInfoSociete.AutoSize = True
        Me.ChkImpInfoSociete.Location = New System.Drawing.Point(21, 66)
        Me.ChkImpInfoSociete.Name = "ChkImpInfoSociete"
        Me.ChkImpInfoSociete.Size = New System.Drawing.Size(172, 17)
        Me.ChkImpInfoSociete.TabIndex = 58
        Me.ChkImpInfoSociete.Text = "Imprimer Infos Société (en-tête)"
        Me.ChkImpInfoSociete.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocObservation
        '
        Me.ChkImprimeBlocObservation.AutoSize = True
        Me.ChkImprimeBlocObservation.Location = New System.Drawing.Point(21, 227)
        Me.ChkImprimeBlocObservation.Name = "ChkImprimeBlocObservation"
        Me.ChkImprimeBlocObservation.Size = New System.Drawing.Size(154, 17)
        Me.ChkImprimeBlocObservation.TabIndex = 16
        Me.ChkImprimeBlocObservation.Text = "Imprimer Bloc Observations"
        Me.ChkImprimeBlocObservation.UseVisualStyleBackColor = True
        '
        'ChkImprimeBlocLocation
        '
        Me.ChkImprimeBlocLocation.AutoSize = True
        Me.ChkImprimeBlocLocation.Enabled = False
        Me.ChkImprimeBlocLocation.Location = New System.Drawing.Point(21, 89)
        Me.ChkImprimeBlocLocation.Name = "ChkImprimeBlocLocation"
        Me.ChkImprimeBlocLocation.Size = New System.Drawing.Size(163, 17)
        Me.ChkImprimeBlocLocation.TabIndex = 11
        Me.ChkImprimeBlocLocation.Text = "Imprimer Bloc Elements loués"
        Me.ChkImprimeBlocLocation.UseVisualStyleBackColor = True
        '
        'lblHauteurEnteteUnite
        '
        Me.lblHauteurEnteteUnite.AutoSize = True
        Me.lblHauteurEnteteUnite.Location = New System.Drawing.Point(654, 22)
        Me.lblHauteurEnteteUnite.Name = "lblHauteurEnteteUnite"
        Me.lblHauteurEnteteUnite.Size = New System.Drawing.Size(23, 13)
        Me.lblHauteurEnteteUnite.TabIndex = 62
        Me.lblHauteurEnteteUnite.Text = "mm"
        '
        'lblTitreP2
        '
        Me.lblTitreP2.AutoSize = True
        Me.lblTitreP2.Location = New System.Drawing.Point(63, 67)
        Me.lblTitreP2.Name = "lblTitreP2"
        Me.lblTitreP2.Size = New System.Drawing.Size(64, 13)
        Me.lblTitreP2.TabIndex = 56
        Me.lblTitreP2.Text = "Titre page 2"
        '
        'txtTitreP2
        '
        Me.txtTitreP2.Location = New System.Drawing.Point(141, 64)
        Me.txtTitreP2.Name = "txtTitreP2"
        Me.txtTitreP2.Size = New System.Drawing.Size(320, 20)
        Me.txtTitreP2.TabIndex = 2
        '
        'txtHauteurEntete
        '
        Me.txtHauteurEntete.Location = New System.Drawing.Point(574, 19)
        Me.txtHauteurEntete.MaxLength = 6
        Me.txtHauteurEntete.Name = "txtHauteurEntete"
        Me.txtHauteurEntete.Size = New System.Drawing.Size(74, 20)
        Me.txtHauteurEntete.TabIndex = 61
        '
        'lblHauteurEntete
        '
        Me.lblHauteurEntete.AutoSize = True
        Me.lblHauteurEntete.Location = New System.Drawing.Point(486, 22)
        Me.lblHauteurEntete.Name = "lblHauteurEntete"
        Me.lblHauteurEntete.Size = New System.Drawing.Size(82, 13)
        Me.lblHauteurEntete.TabIndex = 60
        Me.lblHauteurEntete.Text = "Hauteur En-tête"
        '
        'txtTitreP3
        '
        Me.txtTitreP3.Location = New System.Drawing.Point(140, 90)
        Me.txtTitreP3.Name = "txtTitreP3"
        Me.txtTitreP3.Size = New System.Drawing.Size(320, 20)
        Me.txtTitreP3.TabIndex = 3
        '
        'lblTitreP3
        '
        Me.lblTitreP3.AutoSize = True
        Me.lblTitreP3.Location = New System.Drawing.Point(63, 93)
        Me.lblTitreP3.Name = "lblTitreP3"
        Me.lblTitreP3.Size = New System.Drawing.Size(64, 13)
        Me.lblTitreP3.TabIndex = 42
        Me.lblTitreP3.Text = "Titre page 3"
        '
        'CboModeleDocPrinting1
        '
        Me.CboModeleDocPrinting1.Location = New System.Drawing.Point(140, 9)
        Me.CboModeleDocPrinting1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboModeleDocPrinting1.Name = "CboModeleDocPrinting1"
        Me.CboModeleDocPrinting1.ShowElementAucun = False
        Me.CboModeleDocPrinting1.Size = New System.Drawing.Size(320, 23)
        Me.CboModeleDocPrinting1.TabIndex = 0
        '
        'lblTypeDoc
        '
        Me.lblTypeDoc.AutoSize = True
        Me.lblTypeDoc.Location = New System.Drawing.Point(46, 15)
        Me.lblTypeDoc.Name = "lblTypeDoc"
        Me.lblTypeDoc.Size = New System.Drawing.Size(81, 13)
        Me.lblTypeDoc.TabIndex = 40
        Me.lblTypeDoc.Text = "Type document"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBoxBlocElementLouer)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(701, 491)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Bloc Location"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBoxBlocElementLouer
        '
        Me.GroupBoxBlocElementLouer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreBlocElemLouer)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreBlocElemLouer)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol10)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol11)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol12)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol12)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol11)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol10)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol12)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol11)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.Label16)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtEnteteCol3_4)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtEnteteCol5_6)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.Label15)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol2)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol3)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol10)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol9)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol8)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol4)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol5)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol7)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol6)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.chkElemLouerShowCol1)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol9)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol4)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol5)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol6)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol7)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol8)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol9)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol1)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol1)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol4)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol5)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol6)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol7)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol8)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol3)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol3)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.txtTitreElemLouerCol2)
        Me.GroupBoxBlocElementLouer.Controls.Add(Me.lblTitreElemLouerCol2)
        Me.GroupBoxBlocElementLouer.Location = New System.Drawing.Point(6, 7)
        Me.GroupBoxBlocElementLouer.Name = "GroupBoxBlocElementLouer"
        Me.GroupBoxBlocElementLouer.Size = New System.Drawing.Size(691, 478)
        Me.GroupBoxBlocElementLouer.TabIndex = 0
        Me.GroupBoxBlocElementLouer.TabStop = False
        Me.GroupBoxBlocElementLouer.Text = "Bloc Eléments Loués"
        '
        'txtTitreBlocElemLouer
        '
        Me.txtTitreBlocElemLouer.Location = New System.Drawing.Point(149, 26)
        Me.txtTitreBlocElemLouer.MaxLength = 17
        Me.txtTitreBlocElemLouer.Name = "txtTitreBlocElemLouer"
        Me.txtTitreBlocElemLouer.Size = New System.Drawing.Size(366, 20)
        Me.txtTitreBlocElemLouer.TabIndex = 84
        '
        'lblTitreBlocElemLouer
        '
        Me.lblTitreBlocElemLouer.AutoSize = True
        Me.lblTitreBlocElemLouer.Location = New System.Drawing.Point(48, 29)
        Me.lblTitreBlocElemLouer.Name = "lblTitreBlocElemLouer"
        Me.lblTitreBlocElemLouer.Size = New System.Drawing.Size(52, 13)
        Me.lblTitreBlocElemLouer.TabIndex = 83
        Me.lblTitreBlocElemLouer.Text = "Titre Bloc"
        '
        'lblTitreElemLouerCol10
        '
        Me.lblTitreElemLouerCol10.AutoSize = True
        Me.lblTitreElemLouerCol10.Location = New System.Drawing.Point(42, 293)
        Me.lblTitreElemLouerCol10.Name = "lblTitreElemLouerCol10"
        Me.lblTitreElemLouerCol10.Size = New System.Drawing.Size(84, 13)
        Me.lblTitreElemLouerCol10.TabIndex = 82
        Me.lblTitreElemLouerCol10.Text = "Titre colonne 10"
        '
        'lblTitreElemLouerCol11
        '
        Me.lblTitreElemLouerCol11.AutoSize = True
        Me.lblTitreElemLouerCol11.Location = New System.Drawing.Point(42, 321)
        Me.lblTitreElemLouerCol11.Name = "lblTitreElemLouerCol11"
        Me.lblTitreElemLouerCol11.Size = New System.Drawing.Size(84, 13)
        Me.lblTitreElemLouerCol11.TabIndex = 81
        Me.lblTitreElemLouerCol11.Text = "Titre colonne 11"
        '
        'lblTitreElemLouerCol12
        '
        Me.lblTitreElemLouerCol12.AutoSize = True
        Me.lblTitreElemLouerCol12.Location = New System.Drawing.Point(42, 347)
        Me.lblTitreElemLouerCol12.Name = "lblTitreElemLouerCol12"
        Me.lblTitreElemLouerCol12.Size = New System.Drawing.Size(84, 13)
        Me.lblTitreElemLouerCol12.TabIndex = 80
        Me.lblTitreElemLouerCol12.Text = "Titre colonne 12"
        '
        'txtTitreElemLouerCol12
        '
        Me.txtTitreElemLouerCol12.Location = New System.Drawing.Point(149, 344)
        Me.txtTitreElemLouerCol12.MaxLength = 17
        Me.txtTitreElemLouerCol12.Name = "txtTitreElemLouerCol12"
        Me.txtTitreElemLouerCol12.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol12.TabIndex = 79
        '
        'txtTitreElemLouerCol11
        '
        Me.txtTitreElemLouerCol11.Location = New System.Drawing.Point(149, 318)
        Me.txtTitreElemLouerCol11.MaxLength = 17
        Me.txtTitreElemLouerCol11.Name = "txtTitreElemLouerCol11"
        Me.txtTitreElemLouerCol11.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol11.TabIndex = 78
        '
        'txtTitreElemLouerCol10
        '
        Me.txtTitreElemLouerCol10.Location = New System.Drawing.Point(149, 290)
        Me.txtTitreElemLouerCol10.MaxLength = 17
        Me.txtTitreElemLouerCol10.Name = "txtTitreElemLouerCol10"
        Me.txtTitreElemLouerCol10.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol10.TabIndex = 77
        '
        'chkElemLouerShowCol12
        '
        Me.chkElemLouerShowCol12.AutoSize = True
        Me.chkElemLouerShowCol12.Location = New System.Drawing.Point(342, 346)
        Me.chkElemLouerShowCol12.Name = "chkElemLouerShowCol12"
        Me.chkElemLouerShowCol12.Size = New System.Drawing.Size(118, 17)
        Me.chkElemLouerShowCol12.TabIndex = 76
        Me.chkElemLouerShowCol12.Text = "Afficher colonne 12"
        Me.chkElemLouerShowCol12.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol11
        '
        Me.chkElemLouerShowCol11.AutoSize = True
        Me.chkElemLouerShowCol11.Location = New System.Drawing.Point(342, 320)
        Me.chkElemLouerShowCol11.Name = "chkElemLouerShowCol11"
        Me.chkElemLouerShowCol11.Size = New System.Drawing.Size(118, 17)
        Me.chkElemLouerShowCol11.TabIndex = 75
        Me.chkElemLouerShowCol11.Text = "Afficher colonne 11"
        Me.chkElemLouerShowCol11.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(42, 408)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(105, 13)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "En-tetes colonne 5-6"
        '
        'txtEnteteCol3_4
        '
        Me.txtEnteteCol3_4.Location = New System.Drawing.Point(149, 379)
        Me.txtEnteteCol3_4.MaxLength = 17
        Me.txtEnteteCol3_4.Name = "txtEnteteCol3_4"
        Me.txtEnteteCol3_4.Size = New System.Drawing.Size(159, 20)
        Me.txtEnteteCol3_4.TabIndex = 73
        '
        'txtEnteteCol5_6
        '
        Me.txtEnteteCol5_6.Location = New System.Drawing.Point(149, 405)
        Me.txtEnteteCol5_6.MaxLength = 17
        Me.txtEnteteCol5_6.Name = "txtEnteteCol5_6"
        Me.txtEnteteCol5_6.Size = New System.Drawing.Size(159, 20)
        Me.txtEnteteCol5_6.TabIndex = 72
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(42, 382)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 13)
        Me.Label15.TabIndex = 71
        Me.Label15.Text = "En-tetes colonne 3-4"
        '
        'chkElemLouerShowCol2
        '
        Me.chkElemLouerShowCol2.AutoSize = True
        Me.chkElemLouerShowCol2.Location = New System.Drawing.Point(342, 85)
        Me.chkElemLouerShowCol2.Name = "chkElemLouerShowCol2"
        Me.chkElemLouerShowCol2.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol2.TabIndex = 69
        Me.chkElemLouerShowCol2.Text = "Afficher colonne 2"
        Me.chkElemLouerShowCol2.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol3
        '
        Me.chkElemLouerShowCol3.AutoSize = True
        Me.chkElemLouerShowCol3.Location = New System.Drawing.Point(342, 111)
        Me.chkElemLouerShowCol3.Name = "chkElemLouerShowCol3"
        Me.chkElemLouerShowCol3.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol3.TabIndex = 68
        Me.chkElemLouerShowCol3.Text = "Afficher colonne 3"
        Me.chkElemLouerShowCol3.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol10
        '
        Me.chkElemLouerShowCol10.AutoSize = True
        Me.chkElemLouerShowCol10.Location = New System.Drawing.Point(342, 294)
        Me.chkElemLouerShowCol10.Name = "chkElemLouerShowCol10"
        Me.chkElemLouerShowCol10.Size = New System.Drawing.Size(118, 17)
        Me.chkElemLouerShowCol10.TabIndex = 66
        Me.chkElemLouerShowCol10.Text = "Afficher colonne 10"
        Me.chkElemLouerShowCol10.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol9
        '
        Me.chkElemLouerShowCol9.AutoSize = True
        Me.chkElemLouerShowCol9.Location = New System.Drawing.Point(342, 268)
        Me.chkElemLouerShowCol9.Name = "chkElemLouerShowCol9"
        Me.chkElemLouerShowCol9.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol9.TabIndex = 65
        Me.chkElemLouerShowCol9.Text = "Afficher colonne 9"
        Me.chkElemLouerShowCol9.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol8
        '
        Me.chkElemLouerShowCol8.AutoSize = True
        Me.chkElemLouerShowCol8.Location = New System.Drawing.Point(342, 242)
        Me.chkElemLouerShowCol8.Name = "chkElemLouerShowCol8"
        Me.chkElemLouerShowCol8.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol8.TabIndex = 64
        Me.chkElemLouerShowCol8.Text = "Afficher colonne 8"
        Me.chkElemLouerShowCol8.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol4
        '
        Me.chkElemLouerShowCol4.AutoSize = True
        Me.chkElemLouerShowCol4.Location = New System.Drawing.Point(342, 137)
        Me.chkElemLouerShowCol4.Name = "chkElemLouerShowCol4"
        Me.chkElemLouerShowCol4.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol4.TabIndex = 63
        Me.chkElemLouerShowCol4.Text = "Afficher colonne 4"
        Me.chkElemLouerShowCol4.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol5
        '
        Me.chkElemLouerShowCol5.AutoSize = True
        Me.chkElemLouerShowCol5.Location = New System.Drawing.Point(342, 163)
        Me.chkElemLouerShowCol5.Name = "chkElemLouerShowCol5"
        Me.chkElemLouerShowCol5.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol5.TabIndex = 62
        Me.chkElemLouerShowCol5.Text = "Afficher colonne 5"
        Me.chkElemLouerShowCol5.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol7
        '
        Me.chkElemLouerShowCol7.AutoSize = True
        Me.chkElemLouerShowCol7.Location = New System.Drawing.Point(342, 216)
        Me.chkElemLouerShowCol7.Name = "chkElemLouerShowCol7"
        Me.chkElemLouerShowCol7.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol7.TabIndex = 61
        Me.chkElemLouerShowCol7.Text = "Afficher colonne 7"
        Me.chkElemLouerShowCol7.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol6
        '
        Me.chkElemLouerShowCol6.AutoSize = True
        Me.chkElemLouerShowCol6.Location = New System.Drawing.Point(342, 190)
        Me.chkElemLouerShowCol6.Name = "chkElemLouerShowCol6"
        Me.chkElemLouerShowCol6.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol6.TabIndex = 60
        Me.chkElemLouerShowCol6.Text = "Afficher colonne 6"
        Me.chkElemLouerShowCol6.UseVisualStyleBackColor = True
        '
        'chkElemLouerShowCol1
        '
        Me.chkElemLouerShowCol1.AutoSize = True
        Me.chkElemLouerShowCol1.Enabled = False
        Me.chkElemLouerShowCol1.Location = New System.Drawing.Point(342, 58)
        Me.chkElemLouerShowCol1.Name = "chkElemLouerShowCol1"
        Me.chkElemLouerShowCol1.Size = New System.Drawing.Size(112, 17)
        Me.chkElemLouerShowCol1.TabIndex = 59
        Me.chkElemLouerShowCol1.Text = "Afficher colonne 1"
        Me.chkElemLouerShowCol1.UseVisualStyleBackColor = True
        '
        'lblTitreElemLouerCol9
        '
        Me.lblTitreElemLouerCol9.AutoSize = True
        Me.lblTitreElemLouerCol9.Location = New System.Drawing.Point(42, 269)
        Me.lblTitreElemLouerCol9.Name = "lblTitreElemLouerCol9"
        Me.lblTitreElemLouerCol9.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol9.TabIndex = 58
        Me.lblTitreElemLouerCol9.Text = "Titre colonne 9"
        '
        'txtTitreElemLouerCol4
        '
        Me.txtTitreElemLouerCol4.Location = New System.Drawing.Point(149, 135)
        Me.txtTitreElemLouerCol4.MaxLength = 17
        Me.txtTitreElemLouerCol4.Name = "txtTitreElemLouerCol4"
        Me.txtTitreElemLouerCol4.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol4.TabIndex = 56
        '
        'txtTitreElemLouerCol5
        '
        Me.txtTitreElemLouerCol5.Location = New System.Drawing.Point(149, 161)
        Me.txtTitreElemLouerCol5.MaxLength = 17
        Me.txtTitreElemLouerCol5.Name = "txtTitreElemLouerCol5"
        Me.txtTitreElemLouerCol5.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol5.TabIndex = 55
        '
        'txtTitreElemLouerCol6
        '
        Me.txtTitreElemLouerCol6.Location = New System.Drawing.Point(149, 188)
        Me.txtTitreElemLouerCol6.MaxLength = 17
        Me.txtTitreElemLouerCol6.Name = "txtTitreElemLouerCol6"
        Me.txtTitreElemLouerCol6.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol6.TabIndex = 54
        '
        'txtTitreElemLouerCol7
        '
        Me.txtTitreElemLouerCol7.Location = New System.Drawing.Point(149, 214)
        Me.txtTitreElemLouerCol7.MaxLength = 17
        Me.txtTitreElemLouerCol7.Name = "txtTitreElemLouerCol7"
        Me.txtTitreElemLouerCol7.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol7.TabIndex = 53
        '
        'txtTitreElemLouerCol8
        '
        Me.txtTitreElemLouerCol8.Location = New System.Drawing.Point(149, 240)
        Me.txtTitreElemLouerCol8.MaxLength = 17
        Me.txtTitreElemLouerCol8.Name = "txtTitreElemLouerCol8"
        Me.txtTitreElemLouerCol8.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol8.TabIndex = 52
        '
        'txtTitreElemLouerCol9
        '
        Me.txtTitreElemLouerCol9.Location = New System.Drawing.Point(149, 266)
        Me.txtTitreElemLouerCol9.MaxLength = 17
        Me.txtTitreElemLouerCol9.Name = "txtTitreElemLouerCol9"
        Me.txtTitreElemLouerCol9.Size = New System.Drawing.Size(158, 20)
        Me.txtTitreElemLouerCol9.TabIndex = 51
        '
        'txtTitreElemLouerCol1
        '
        Me.txtTitreElemLouerCol1.Location = New System.Drawing.Point(149, 56)
        Me.txtTitreElemLouerCol1.MaxLength = 17
        Me.txtTitreElemLouerCol1.Name = "txtTitreElemLouerCol1"
        Me.txtTitreElemLouerCol1.Size = New System.Drawing.Size(159, 20)
        Me.txtTitreElemLouerCol1.TabIndex = 45
        '
        'lblTitreElemLouerCol1
        '
        Me.lblTitreElemLouerCol1.AutoSize = True
        Me.lblTitreElemLouerCol1.Location = New System.Drawing.Point(42, 59)
        Me.lblTitreElemLouerCol1.Name = "lblTitreElemLouerCol1"
        Me.lblTitreElemLouerCol1.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol1.TabIndex = 44
        Me.lblTitreElemLouerCol1.Text = "Titre colonne 1"
        '
        'lblTitreElemLouerCol4
        '
        Me.lblTitreElemLouerCol4.AutoSize = True
        Me.lblTitreElemLouerCol4.Location = New System.Drawing.Point(42, 138)
        Me.lblTitreElemLouerCol4.Name = "lblTitreElemLouerCol4"
        Me.lblTitreElemLouerCol4.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol4.TabIndex = 43
        Me.lblTitreElemLouerCol4.Text = "Titre colonne 4"
        '
        'lblTitreElemLouerCol5
        '
        Me.lblTitreElemLouerCol5.AutoSize = True
        Me.lblTitreElemLouerCol5.Location = New System.Drawing.Point(42, 164)
        Me.lblTitreElemLouerCol5.Name = "lblTitreElemLouerCol5"
        Me.lblTitreElemLouerCol5.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol5.TabIndex = 42
        Me.lblTitreElemLouerCol5.Text = "Titre colonne 5"
        '
        'lblTitreElemLouerCol6
        '
        Me.lblTitreElemLouerCol6.AutoSize = True
        Me.lblTitreElemLouerCol6.Location = New System.Drawing.Point(42, 191)
        Me.lblTitreElemLouerCol6.Name = "lblTitreElemLouerCol6"
        Me.lblTitreElemLouerCol6.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol6.TabIndex = 41
        Me.lblTitreElemLouerCol6.Text = "Titre colonne 6"
        '
        'lblTitreElemLouerCol7
        '
        Me.lblTitreElemLouerCol7.AutoSize = True
        Me.lblTitreElemLouerCol7.Location = New System.Drawing.Point(42, 217)
        Me.lblTitreElemLouerCol7.Name = "lblTitreElemLouerCol7"
        Me.lblTitreElemLouerCol7.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol7.TabIndex = 40
        Me.lblTitreElemLouerCol7.Text = "Titre colonne 7"
        '
        'lblTitreElemLouerCol8
        '
        Me.lblTitreElemLouerCol8.AutoSize = True
        Me.lblTitreElemLouerCol8.Location = New System.Drawing.Point(42, 243)
        Me.lblTitreElemLouerCol8.Name = "lblTitreElemLouerCol8"
        Me.lblTitreElemLouerCol8.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol8.TabIndex = 39
        Me.lblTitreElemLouerCol8.Text = "Titre colonne 8"
        '
        'txtTitreElemLouerCol3
        '
        Me.txtTitreElemLouerCol3.Location = New System.Drawing.Point(149, 109)
        Me.txtTitreElemLouerCol3.MaxLength = 17
        Me.txtTitreElemLouerCol3.Name = "txtTitreElemLouerCol3"
        Me.txtTitreElemLouerCol3.Size = New System.Drawing.Size(159, 20)
        Me.txtTitreElemLouerCol3.TabIndex = 36
        '
        'lblTitreElemLouerCol3
        '
        Me.lblTitreElemLouerCol3.AutoSize = True
        Me.lblTitreElemLouerCol3.Location = New System.Drawing.Point(42, 112)
        Me.lblTitreElemLouerCol3.Name = "lblTitreElemLouerCol3"
        Me.lblTitreElemLouerCol3.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol3.TabIndex = 37
        Me.lblTitreElemLouerCol3.Text = "Titre colonne 3"
        '
        'txtTitreElemLouerCol2
        '
        Me.txtTitreElemLouerCol2.Location = New System.Drawing.Point(149, 83)
        Me.txtTitreElemLouerCol2.MaxLength = 17
        Me.txtTitreElemLouerCol2.Name = "txtTitreElemLouerCol2"
        Me.txtTitreElemLouerCol2.Size = New System.Drawing.Size(159, 20)
        Me.txtTitreElemLouerCol2.TabIndex = 35
        '
        'lblTitreElemLouerCol2
        '
        Me.lblTitreElemLouerCol2.AutoSize = True
        Me.lblTitreElemLouerCol2.Location = New System.Drawing.Point(42, 86)
        Me.lblTitreElemLouerCol2.Name = "lblTitreElemLouerCol2"
        Me.lblTitreElemLouerCol2.Size = New System.Drawing.Size(78, 13)
        Me.lblTitreElemLouerCol2.TabIndex = 38
        Me.lblTitreElemLouerCol2.Text = "Titre colonne 2"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(701, 491)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Bloc Observations"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTextSsTitreSignature)
        Me.GroupBox4.Controls.Add(Me.txtTitreBlocSign4)
        Me.GroupBox4.Controls.Add(Me.txtTitreBlocSign3)
        Me.GroupBox4.Controls.Add(Me.txtTitreBlocSign2)
        Me.GroupBox4.Controls.Add(Me.txtTitreBlocSign1)
        Me.GroupBox4.Controls.Add(Me.lblTitreBlocSign4)
        Me.GroupBox4.Controls.Add(Me.lblTitreBlocSign3)
        Me.GroupBox4.Controls.Add(Me.lblTitreBlocSign2)
        Me.GroupBox4.Controls.Add(Me.txtTextL3C2)
        Me.GroupBox4.Controls.Add(Me.txtTextL3C1)
        Me.GroupBox4.Controls.Add(Me.txtTextL2C2)
        Me.GroupBox4.Controls.Add(Me.txtTextL2C1)
        Me.GroupBox4.Controls.Add(Me.txtSsTitreCol2)
        Me.GroupBox4.Controls.Add(Me.lblSsTitreCol2)
        Me.GroupBox4.Controls.Add(Me.txtSsTitreCol1)
        Me.GroupBox4.Controls.Add(Me.lblTitreBlocSign1)
        Me.GroupBox4.Controls.Add(Me.lblTextSsTitreSignature)
        Me.GroupBox4.Controls.Add(Me.lblTextL2C1)
        Me.GroupBox4.Controls.Add(Me.lblTextL2C2)
        Me.GroupBox4.Controls.Add(Me.lblTextL3C1)
        Me.GroupBox4.Controls.Add(Me.lblTextL3C2)
        Me.GroupBox4.Controls.Add(Me.lblSsTitreCol1)
        Me.GroupBox4.Controls.Add(Me.txtTitreBlocObservation)
        Me.GroupBox4.Controls.Add(Me.lblTitreBlocObservation)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(658, 423)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Bloc observations manuscrites"
        '
        'txtTextSsTitreSignature
        '
        Me.txtTextSsTitreSignature.Location = New System.Drawing.Point(154, 328)
        Me.txtTextSsTitreSignature.MaxLength = 90
        Me.txtTextSsTitreSignature.Name = "txtTextSsTitreSignature"
        Me.txtTextSsTitreSignature.Size = New System.Drawing.Size(333, 20)
        Me.txtTextSsTitreSignature.TabIndex = 74
        Me.txtTextSsTitreSignature.Text = "(Précédé de ""Lu et approuvé"" si inscription manuscrite sur le contrat)"
        '
        'txtTitreBlocSign4
        '
        Me.txtTitreBlocSign4.Location = New System.Drawing.Point(154, 302)
        Me.txtTitreBlocSign4.MaxLength = 65
        Me.txtTitreBlocSign4.Name = "txtTitreBlocSign4"
        Me.txtTitreBlocSign4.Size = New System.Drawing.Size(333, 20)
        Me.txtTitreBlocSign4.TabIndex = 73
        Me.txtTitreBlocSign4.Text = "Nom & Signature Loueur"
        '
        'txtTitreBlocSign3
        '
        Me.txtTitreBlocSign3.Location = New System.Drawing.Point(154, 275)
        Me.txtTitreBlocSign3.MaxLength = 65
        Me.txtTitreBlocSign3.Name = "txtTitreBlocSign3"
        Me.txtTitreBlocSign3.Size = New System.Drawing.Size(333, 20)
        Me.txtTitreBlocSign3.TabIndex = 72
        Me.txtTitreBlocSign3.Text = "Nom & Signature Client"
        '
        'txtTitreBlocSign2
        '
        Me.txtTitreBlocSign2.Location = New System.Drawing.Point(155, 249)
        Me.txtTitreBlocSign2.MaxLength = 65
        Me.txtTitreBlocSign2.Name = "txtTitreBlocSign2"
        Me.txtTitreBlocSign2.Size = New System.Drawing.Size(332, 20)
        Me.txtTitreBlocSign2.TabIndex = 71
        Me.txtTitreBlocSign2.Text = "Nom & Signature Loueur"
        '
        'txtTitreBlocSign1
        '
        Me.txtTitreBlocSign1.Location = New System.Drawing.Point(155, 223)
        Me.txtTitreBlocSign1.MaxLength = 65
        Me.txtTitreBlocSign1.Name = "txtTitreBlocSign1"
        Me.txtTitreBlocSign1.Size = New System.Drawing.Size(332, 20)
        Me.txtTitreBlocSign1.TabIndex = 69
        Me.txtTitreBlocSign1.Text = "Nom & Signature Client"
        '
        'lblTitreBlocSign4
        '
        Me.lblTitreBlocSign4.AutoSize = True
        Me.lblTitreBlocSign4.Location = New System.Drawing.Point(18, 305)
        Me.lblTitreBlocSign4.Name = "lblTitreBlocSign4"
        Me.lblTitreBlocSign4.Size = New System.Drawing.Size(109, 13)
        Me.lblTitreBlocSign4.TabIndex = 68
        Me.lblTitreBlocSign4.Text = "Titre Bloc Signature 4"
        '
        'lblTitreBlocSign3
        '
        Me.lblTitreBlocSign3.AutoSize = True
        Me.lblTitreBlocSign3.Location = New System.Drawing.Point(18, 278)
        Me.lblTitreBlocSign3.Name = "lblTitreBlocSign3"
        Me.lblTitreBlocSign3.Size = New System.Drawing.Size(109, 13)
        Me.lblTitreBlocSign3.TabIndex = 67
        Me.lblTitreBlocSign3.Text = "Titre Bloc Signature 3"
        '
        'lblTitreBlocSign2
        '
        Me.lblTitreBlocSign2.AutoSize = True
        Me.lblTitreBlocSign2.Location = New System.Drawing.Point(18, 252)
        Me.lblTitreBlocSign2.Name = "lblTitreBlocSign2"
        Me.lblTitreBlocSign2.Size = New System.Drawing.Size(109, 13)
        Me.lblTitreBlocSign2.TabIndex = 66
        Me.lblTitreBlocSign2.Text = "Titre Bloc Signature 2"
        '
        'txtTextL3C2
        '
        Me.txtTextL3C2.Location = New System.Drawing.Point(154, 197)
        Me.txtTextL3C2.MaxLength = 65
        Me.txtTextL3C2.Name = "txtTextL3C2"
        Me.txtTextL3C2.Size = New System.Drawing.Size(333, 20)
        Me.txtTextL3C2.TabIndex = 65
        Me.txtTextL3C2.Text = "Observations :"
        '
        'txtTextL3C1
        '
        Me.txtTextL3C1.Location = New System.Drawing.Point(154, 171)
        Me.txtTextL3C1.MaxLength = 65
        Me.txtTextL3C1.Name = "txtTextL3C1"
        Me.txtTextL3C1.Size = New System.Drawing.Size(333, 20)
        Me.txtTextL3C1.TabIndex = 64
        Me.txtTextL3C1.Text = "Observations :"
        '
        'txtTextL2C2
        '
        Me.txtTextL2C2.Location = New System.Drawing.Point(154, 142)
        Me.txtTextL2C2.MaxLength = 65
        Me.txtTextL2C2.Name = "txtTextL2C2"
        Me.txtTextL2C2.Size = New System.Drawing.Size(333, 20)
        Me.txtTextL2C2.TabIndex = 62
        Me.txtTextL2C2.Text = "Retour réel du matériel le :"
        '
        'txtTextL2C1
        '
        Me.txtTextL2C1.Location = New System.Drawing.Point(154, 116)
        Me.txtTextL2C1.MaxLength = 65
        Me.txtTextL2C1.Name = "txtTextL2C1"
        Me.txtTextL2C1.Size = New System.Drawing.Size(333, 20)
        Me.txtTextL2C1.TabIndex = 61
        Me.txtTextL2C1.Text = "Livraison réelle du matériel le :"
        '
        'txtSsTitreCol2
        '
        Me.txtSsTitreCol2.Location = New System.Drawing.Point(154, 90)
        Me.txtSsTitreCol2.MaxLength = 65
        Me.txtSsTitreCol2.Name = "txtSsTitreCol2"
        Me.txtSsTitreCol2.Size = New System.Drawing.Size(333, 20)
        Me.txtSsTitreCol2.TabIndex = 60
        Me.txtSsTitreCol2.Text = "Retour"
        '
        'lblSsTitreCol2
        '
        Me.lblSsTitreCol2.AutoSize = True
        Me.lblSsTitreCol2.Location = New System.Drawing.Point(18, 97)
        Me.lblSsTitreCol2.Name = "lblSsTitreCol2"
        Me.lblSsTitreCol2.Size = New System.Drawing.Size(79, 13)
        Me.lblSsTitreCol2.TabIndex = 59
        Me.lblSsTitreCol2.Text = "Sous Titre Col2"
        '
        'txtSsTitreCol1
        '
        Me.txtSsTitreCol1.Location = New System.Drawing.Point(154, 64)
        Me.txtSsTitreCol1.MaxLength = 65
        Me.txtSsTitreCol1.Name = "txtSsTitreCol1"
        Me.txtSsTitreCol1.Size = New System.Drawing.Size(333, 20)
        Me.txtSsTitreCol1.TabIndex = 58
        Me.txtSsTitreCol1.Text = "Aller"
        '
        'lblTitreBlocSign1
        '
        Me.lblTitreBlocSign1.AutoSize = True
        Me.lblTitreBlocSign1.Location = New System.Drawing.Point(18, 226)
        Me.lblTitreBlocSign1.Name = "lblTitreBlocSign1"
        Me.lblTitreBlocSign1.Size = New System.Drawing.Size(109, 13)
        Me.lblTitreBlocSign1.TabIndex = 57
        Me.lblTitreBlocSign1.Text = "Titre Bloc Signature 1"
        '
        'lblTextSsTitreSignature
        '
        Me.lblTextSsTitreSignature.AutoSize = True
        Me.lblTextSsTitreSignature.Location = New System.Drawing.Point(18, 331)
        Me.lblTextSsTitreSignature.Name = "lblTextSsTitreSignature"
        Me.lblTextSsTitreSignature.Size = New System.Drawing.Size(119, 13)
        Me.lblTextSsTitreSignature.TabIndex = 55
        Me.lblTextSsTitreSignature.Text = "Text sous titre signature"
        '
        'lblTextL2C1
        '
        Me.lblTextL2C1.AutoSize = True
        Me.lblTextL2C1.Location = New System.Drawing.Point(18, 123)
        Me.lblTextL2C1.Name = "lblTextL2C1"
        Me.lblTextL2C1.Size = New System.Drawing.Size(87, 13)
        Me.lblTextL2C1.TabIndex = 54
        Me.lblTextL2C1.Text = "Text Ligne2 Col1"
        '
        'lblTextL2C2
        '
        Me.lblTextL2C2.AutoSize = True
        Me.lblTextL2C2.Location = New System.Drawing.Point(18, 149)
        Me.lblTextL2C2.Name = "lblTextL2C2"
        Me.lblTextL2C2.Size = New System.Drawing.Size(90, 13)
        Me.lblTextL2C2.TabIndex = 53
        Me.lblTextL2C2.Text = "Text Ligne2 Col2 "
        '
        'lblTextL3C1
        '
        Me.lblTextL3C1.AutoSize = True
        Me.lblTextL3C1.Location = New System.Drawing.Point(18, 174)
        Me.lblTextL3C1.Name = "lblTextL3C1"
        Me.lblTextL3C1.Size = New System.Drawing.Size(90, 13)
        Me.lblTextL3C1.TabIndex = 52
        Me.lblTextL3C1.Text = "Text Ligne3 Col1 "
        '
        'lblTextL3C2
        '
        Me.lblTextL3C2.AutoSize = True
        Me.lblTextL3C2.Location = New System.Drawing.Point(18, 201)
        Me.lblTextL3C2.Name = "lblTextL3C2"
        Me.lblTextL3C2.Size = New System.Drawing.Size(87, 13)
        Me.lblTextL3C2.TabIndex = 51
        Me.lblTextL3C2.Text = "Text Ligne3 Col2"
        '
        'lblSsTitreCol1
        '
        Me.lblSsTitreCol1.AutoSize = True
        Me.lblSsTitreCol1.Location = New System.Drawing.Point(18, 71)
        Me.lblSsTitreCol1.Name = "lblSsTitreCol1"
        Me.lblSsTitreCol1.Size = New System.Drawing.Size(82, 13)
        Me.lblSsTitreCol1.TabIndex = 48
        Me.lblSsTitreCol1.Text = "Sous Titre Col1 "
        '
        'txtTitreBlocObservation
        '
        Me.txtTitreBlocObservation.Location = New System.Drawing.Point(155, 38)
        Me.txtTitreBlocObservation.MaxLength = 90
        Me.txtTitreBlocObservation.Name = "txtTitreBlocObservation"
        Me.txtTitreBlocObservation.Size = New System.Drawing.Size(333, 20)
        Me.txtTitreBlocObservation.TabIndex = 46
        Me.txtTitreBlocObservation.Text = "Observations (dégats, incidents, usures, états des lieux …)"
        '
        'lblTitreBlocObservation
        '
        Me.lblTitreBlocObservation.AutoSize = True
        Me.lblTitreBlocObservation.Location = New System.Drawing.Point(18, 41)
        Me.lblTitreBlocObservation.Name = "lblTitreBlocObservation"
        Me.lblTitreBlocObservation.Size = New System.Drawing.Size(52, 13)
        Me.lblTitreBlocObservation.TabIndex = 45
        Me.lblTitreBlocObservation.Text = "Titre Bloc"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkImprimRemarque)
        Me.TabPage3.Controls.Add(Me.txtRemarqueLibre)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(701, 491)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Bloc Remarque"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chkImprimRemarque
        '
        Me.chkImprimRemarque.AutoSize = True
        Me.chkImprimRemarque.Location = New System.Drawing.Point(34, 30)
        Me.chkImprimRemarque.Name = "chkImprimRemarque"
        Me.chkImprimRemarque.Size = New System.Drawing.Size(123, 17)
        Me.chkImprimRemarque.TabIndex = 10
        Me.chkImprimRemarque.Text = "Imprimer la remarque"
        Me.chkImprimRemarque.UseVisualStyleBackColor = True
        '
        'txtRemarqueLibre
        '
        Me.txtRemarqueLibre.Location = New System.Drawing.Point(34, 84)
        Me.txtRemarqueLibre.Multiline = True
        Me.txtRemarqueLibre.Name = "txtRemarqueLibre"
        Me.txtRemarqueLibre.Size = New System.Drawing.Size(632, 207)
        Me.txtRemarqueLibre.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Remarque libre"
        '
        'btnSaveModele
        '
        Me.btnSaveModele.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveModele.Location = New System.Drawing.Point(540, 10)
        Me.btnSaveModele.Name = "btnSaveModele"
        Me.btnSaveModele.Size = New System.Drawing.Size(182, 38)
        Me.btnSaveModele.TabIndex = 0
        Me.btnSaveModele.Text = "Sauver la configuration"
        Me.btnSaveModele.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Configuration à charger"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CboModeleOptionsPrinting1
        '
        Me.CboModeleOptionsPrinting1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CboModeleOptionsPrinting1.Location = New System.Drawing.Point(137, 15)
        Me.CboModeleOptionsPrinting1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboModeleOptionsPrinting1.Name = "CboModeleOptionsPrinting1"
        Me.CboModeleOptionsPrinting1.ShowElementAucun = True
        Me.CboModeleOptionsPrinting1.Size = New System.Drawing.Size(303, 23)
        Me.CboModeleOptionsPrinting1.TabIndex = 0
        '
        'CtrlOptionsPrinting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboModeleOptionsPrinting1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSaveModele)
        Me.Name = "CtrlOptionsPrinting"
        Me.Size = New System.Drawing.Size(731, 570)
        Me.GroupBoxSemaineTravail.ResumeLayout(False)
        Me.GroupBoxSemaineTravail.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxLogoCG.ResumeLayout(False)
        Me.GroupBoxLogoCG.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBoxLLD.ResumeLayout(False)
        Me.GroupBoxLLD.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBoxBlocElementLouer.ResumeLayout(False)
        Me.GroupBoxBlocElementLouer.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
