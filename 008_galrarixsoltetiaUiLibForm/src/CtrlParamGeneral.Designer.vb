<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlParamGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlParamGeneral))
        Me.GroupBoxParamGeneral = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkShowTelInAdresse = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DTP_HeureFinLoc = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.DTP_HeureDebutLoc = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkControlAccessoire = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CtrParamlJeuCouleurs1 = New galrarix.soltetia.UiLibForm.CtrParamlJeuCouleurs()
        Me.ChkGereLivraisonLoc = New System.Windows.Forms.CheckBox()
        Me.ChkChargementAutoInfoEvt = New System.Windows.Forms.CheckBox()
        Me.lblvpro2 = New System.Windows.Forms.Label()
        Me.lblvpro3 = New System.Windows.Forms.Label()
        Me.btnGestionUsers = New System.Windows.Forms.Button()
        Me.ChkAutoriseModifEvtAnterieur = New System.Windows.Forms.CheckBox()
        Me.chkUseGestionUser = New System.Windows.Forms.CheckBox()
        Me.ChkAutoriseModifEvtEnCours = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CboNbPeriodeJour = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblvpro = New System.Windows.Forms.Label()
        Me.CboNbMoisAAfficher = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioModeAffichageMensuel = New System.Windows.Forms.RadioButton()
        Me.RadioModeAffichageJournalier = New System.Windows.Forms.RadioButton()
        Me.CboHauteurLigne = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DTP_HeureFinJournee = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.DTP_HeureDebutJournee = New galrarix.soltetia.UiLibForm.CtrlTimePiker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChkUseLocationLiee = New System.Windows.Forms.CheckBox()
        Me.ChkProlongationAuto = New System.Windows.Forms.CheckBox()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkShowTooltipEvt = New System.Windows.Forms.CheckBox()
        Me.GroupBoxParamGeneral.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxParamGeneral
        '
        Me.GroupBoxParamGeneral.Controls.Add(Me.GroupBox1)
        Me.GroupBoxParamGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxParamGeneral.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxParamGeneral.Name = "GroupBoxParamGeneral"
        Me.GroupBoxParamGeneral.Size = New System.Drawing.Size(1018, 498)
        Me.GroupBoxParamGeneral.TabIndex = 12
        Me.GroupBoxParamGeneral.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkShowTooltipEvt)
        Me.GroupBox1.Controls.Add(Me.chkShowTelInAdresse)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.ChkControlAccessoire)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.ChkGereLivraisonLoc)
        Me.GroupBox1.Controls.Add(Me.ChkChargementAutoInfoEvt)
        Me.GroupBox1.Controls.Add(Me.lblvpro2)
        Me.GroupBox1.Controls.Add(Me.lblvpro3)
        Me.GroupBox1.Controls.Add(Me.btnGestionUsers)
        Me.GroupBox1.Controls.Add(Me.ChkAutoriseModifEvtAnterieur)
        Me.GroupBox1.Controls.Add(Me.chkUseGestionUser)
        Me.GroupBox1.Controls.Add(Me.ChkAutoriseModifEvtEnCours)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.ChkUseLocationLiee)
        Me.GroupBox1.Controls.Add(Me.ChkProlongationAuto)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1012, 479)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        '
        'chkShowTelInAdresse
        '
        Me.chkShowTelInAdresse.AutoSize = True
        Me.chkShowTelInAdresse.Location = New System.Drawing.Point(19, 443)
        Me.chkShowTelInAdresse.Name = "chkShowTelInAdresse"
        Me.chkShowTelInAdresse.Size = New System.Drawing.Size(196, 17)
        Me.chkShowTelInAdresse.TabIndex = 43
        Me.chkShowTelInAdresse.Text = "Afficher n° téléphone dans adresses"
        Me.chkShowTelInAdresse.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DTP_HeureFinLoc)
        Me.GroupBox5.Controls.Add(Me.DTP_HeureDebutLoc)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 257)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(284, 78)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Horaires par défaut des Locations"
        '
        'DTP_HeureFinLoc
        '
        Me.DTP_HeureFinLoc.DTP_DateWidth = 0
        Me.DTP_HeureFinLoc.DTP_TimeWidth = 0
        Me.DTP_HeureFinLoc.Location = New System.Drawing.Point(144, 49)
        Me.DTP_HeureFinLoc.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureFinLoc.ModeDateSeule = False
        Me.DTP_HeureFinLoc.ModeHeureSeul = False
        Me.DTP_HeureFinLoc.Name = "DTP_HeureFinLoc"
        Me.DTP_HeureFinLoc.ShowUpDownDate = False
        Me.DTP_HeureFinLoc.ShowUpDownTime = True
        Me.DTP_HeureFinLoc.Size = New System.Drawing.Size(118, 22)
        Me.DTP_HeureFinLoc.TabIndex = 19
        Me.DTP_HeureFinLoc.TypeFormatDate = Nothing
        Me.DTP_HeureFinLoc.TypeFormatTime = Nothing
        '
        'DTP_HeureDebutLoc
        '
        Me.DTP_HeureDebutLoc.DTP_DateWidth = 0
        Me.DTP_HeureDebutLoc.DTP_TimeWidth = 0
        Me.DTP_HeureDebutLoc.Location = New System.Drawing.Point(144, 20)
        Me.DTP_HeureDebutLoc.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureDebutLoc.ModeDateSeule = False
        Me.DTP_HeureDebutLoc.ModeHeureSeul = False
        Me.DTP_HeureDebutLoc.Name = "DTP_HeureDebutLoc"
        Me.DTP_HeureDebutLoc.ShowUpDownDate = False
        Me.DTP_HeureDebutLoc.ShowUpDownTime = True
        Me.DTP_HeureDebutLoc.Size = New System.Drawing.Size(118, 22)
        Me.DTP_HeureDebutLoc.TabIndex = 18
        Me.DTP_HeureDebutLoc.TypeFormatDate = Nothing
        Me.DTP_HeureDebutLoc.TypeFormatTime = Nothing
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(53, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Heure début"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(66, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Heure fin"
        '
        'ChkControlAccessoire
        '
        Me.ChkControlAccessoire.AutoSize = True
        Me.ChkControlAccessoire.Location = New System.Drawing.Point(19, 349)
        Me.ChkControlAccessoire.Name = "ChkControlAccessoire"
        Me.ChkControlAccessoire.Size = New System.Drawing.Size(215, 17)
        Me.ChkControlAccessoire.TabIndex = 42
        Me.ChkControlAccessoire.Text = "Contrôler la disponibilité des accessoires"
        Me.ChkControlAccessoire.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CtrParamlJeuCouleurs1)
        Me.GroupBox4.Location = New System.Drawing.Point(296, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(647, 293)
        Me.GroupBox4.TabIndex = 41
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Jeu de couleur personnalisée"
        '
        'CtrParamlJeuCouleurs1
        '
        Me.CtrParamlJeuCouleurs1.AutorisePro = False
        Me.CtrParamlJeuCouleurs1.CurrentJeuCouleur = Nothing
        Me.CtrParamlJeuCouleurs1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrParamlJeuCouleurs1.Location = New System.Drawing.Point(3, 16)
        Me.CtrParamlJeuCouleurs1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrParamlJeuCouleurs1.Name = "CtrParamlJeuCouleurs1"
        Me.CtrParamlJeuCouleurs1.Size = New System.Drawing.Size(641, 274)
        Me.CtrParamlJeuCouleurs1.TabIndex = 0
        '
        'ChkGereLivraisonLoc
        '
        Me.ChkGereLivraisonLoc.AutoSize = True
        Me.ChkGereLivraisonLoc.Location = New System.Drawing.Point(19, 418)
        Me.ChkGereLivraisonLoc.Name = "ChkGereLivraisonLoc"
        Me.ChkGereLivraisonLoc.Size = New System.Drawing.Size(169, 17)
        Me.ChkGereLivraisonLoc.TabIndex = 40
        Me.ChkGereLivraisonLoc.Text = "Gérer la livraison des locations"
        Me.ChkGereLivraisonLoc.UseVisualStyleBackColor = True
        '
        'ChkChargementAutoInfoEvt
        '
        Me.ChkChargementAutoInfoEvt.AutoSize = True
        Me.ChkChargementAutoInfoEvt.Location = New System.Drawing.Point(341, 338)
        Me.ChkChargementAutoInfoEvt.Name = "ChkChargementAutoInfoEvt"
        Me.ChkChargementAutoInfoEvt.Size = New System.Drawing.Size(417, 17)
        Me.ChkChargementAutoInfoEvt.TabIndex = 39
        Me.ChkChargementAutoInfoEvt.Text = "Afficher infos évènement lors clic sur barre location  (à décocher si logiciel tro" & _
    "p lent)"
        Me.ChkChargementAutoInfoEvt.UseVisualStyleBackColor = True
        '
        'lblvpro2
        '
        Me.lblvpro2.AutoSize = True
        Me.lblvpro2.ForeColor = System.Drawing.Color.Red
        Me.lblvpro2.Location = New System.Drawing.Point(742, 393)
        Me.lblvpro2.Name = "lblvpro2"
        Me.lblvpro2.Size = New System.Drawing.Size(124, 13)
        Me.lblvpro2.TabIndex = 33
        Me.lblvpro2.Text = "* version pro uniquement"
        '
        'lblvpro3
        '
        Me.lblvpro3.AutoSize = True
        Me.lblvpro3.ForeColor = System.Drawing.Color.Red
        Me.lblvpro3.Location = New System.Drawing.Point(771, 445)
        Me.lblvpro3.Name = "lblvpro3"
        Me.lblvpro3.Size = New System.Drawing.Size(124, 13)
        Me.lblvpro3.TabIndex = 37
        Me.lblvpro3.Text = "* version pro uniquement"
        '
        'btnGestionUsers
        '
        Me.btnGestionUsers.Enabled = False
        Me.btnGestionUsers.Location = New System.Drawing.Point(579, 385)
        Me.btnGestionUsers.Name = "btnGestionUsers"
        Me.btnGestionUsers.Size = New System.Drawing.Size(157, 23)
        Me.btnGestionUsers.TabIndex = 23
        Me.btnGestionUsers.Text = "Gérer les utilisateurs..."
        Me.btnGestionUsers.UseVisualStyleBackColor = True
        '
        'ChkAutoriseModifEvtAnterieur
        '
        Me.ChkAutoriseModifEvtAnterieur.AutoSize = True
        Me.ChkAutoriseModifEvtAnterieur.Location = New System.Drawing.Point(19, 395)
        Me.ChkAutoriseModifEvtAnterieur.Name = "ChkAutoriseModifEvtAnterieur"
        Me.ChkAutoriseModifEvtAnterieur.Size = New System.Drawing.Size(250, 17)
        Me.ChkAutoriseModifEvtAnterieur.TabIndex = 16
        Me.ChkAutoriseModifEvtAnterieur.Text = "Autoriser la saisie/modification d'un évènement "
        Me.ChkAutoriseModifEvtAnterieur.UseVisualStyleBackColor = True
        '
        'chkUseGestionUser
        '
        Me.chkUseGestionUser.AutoSize = True
        Me.chkUseGestionUser.Location = New System.Drawing.Point(341, 389)
        Me.chkUseGestionUser.Name = "chkUseGestionUser"
        Me.chkUseGestionUser.Size = New System.Drawing.Size(200, 17)
        Me.chkUseGestionUser.TabIndex = 22
        Me.chkUseGestionUser.Text = "Utiliser la gestion de droits utilisateurs"
        Me.chkUseGestionUser.UseVisualStyleBackColor = True
        '
        'ChkAutoriseModifEvtEnCours
        '
        Me.ChkAutoriseModifEvtEnCours.AutoSize = True
        Me.ChkAutoriseModifEvtEnCours.Location = New System.Drawing.Point(19, 372)
        Me.ChkAutoriseModifEvtEnCours.Name = "ChkAutoriseModifEvtEnCours"
        Me.ChkAutoriseModifEvtEnCours.Size = New System.Drawing.Size(260, 17)
        Me.ChkAutoriseModifEvtEnCours.TabIndex = 19
        Me.ChkAutoriseModifEvtEnCours.Text = "Autoriser la modification d'un évènement en cours"
        Me.ChkAutoriseModifEvtEnCours.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.galrarix.soltetia.UiLibForm.My.Resources.Resources.aide_32
        Me.PictureBox2.Location = New System.Drawing.Point(733, 432)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 36
        Me.PictureBox2.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CboNbPeriodeJour)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.lblvpro)
        Me.GroupBox3.Controls.Add(Me.CboNbMoisAAfficher)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.RadioModeAffichageMensuel)
        Me.GroupBox3.Controls.Add(Me.RadioModeAffichageJournalier)
        Me.GroupBox3.Controls.Add(Me.CboHauteurLigne)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(284, 146)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Affichage planning"
        '
        'CboNbPeriodeJour
        '
        Me.CboNbPeriodeJour.ListNombreAAfficher = Nothing
        Me.CboNbPeriodeJour.Location = New System.Drawing.Point(162, 54)
        Me.CboNbPeriodeJour.Margin = New System.Windows.Forms.Padding(4)
        Me.CboNbPeriodeJour.Name = "CboNbPeriodeJour"
        Me.CboNbPeriodeJour.SelectedNombre = 0
        Me.CboNbPeriodeJour.Size = New System.Drawing.Size(59, 22)
        Me.CboNbPeriodeJour.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Nb Periode Jour"
        '
        'lblvpro
        '
        Me.lblvpro.AutoSize = True
        Me.lblvpro.ForeColor = System.Drawing.Color.Red
        Me.lblvpro.Location = New System.Drawing.Point(142, 110)
        Me.lblvpro.Name = "lblvpro"
        Me.lblvpro.Size = New System.Drawing.Size(124, 13)
        Me.lblvpro.TabIndex = 32
        Me.lblvpro.Text = "* version pro uniquement"
        '
        'CboNbMoisAAfficher
        '
        Me.CboNbMoisAAfficher.ListNombreAAfficher = Nothing
        Me.CboNbMoisAAfficher.Location = New System.Drawing.Point(162, 114)
        Me.CboNbMoisAAfficher.Margin = New System.Windows.Forms.Padding(4)
        Me.CboNbMoisAAfficher.Name = "CboNbMoisAAfficher"
        Me.CboNbMoisAAfficher.SelectedNombre = 0
        Me.CboNbMoisAAfficher.Size = New System.Drawing.Size(59, 22)
        Me.CboNbMoisAAfficher.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Nb mois à afficher "
        '
        'RadioModeAffichageMensuel
        '
        Me.RadioModeAffichageMensuel.BackColor = System.Drawing.SystemColors.Info
        Me.RadioModeAffichageMensuel.Checked = True
        Me.RadioModeAffichageMensuel.Location = New System.Drawing.Point(43, 26)
        Me.RadioModeAffichageMensuel.Name = "RadioModeAffichageMensuel"
        Me.RadioModeAffichageMensuel.Size = New System.Drawing.Size(85, 17)
        Me.RadioModeAffichageMensuel.TabIndex = 1
        Me.RadioModeAffichageMensuel.TabStop = True
        Me.RadioModeAffichageMensuel.Text = "Mensuel"
        Me.RadioModeAffichageMensuel.UseVisualStyleBackColor = False
        '
        'RadioModeAffichageJournalier
        '
        Me.RadioModeAffichageJournalier.BackColor = System.Drawing.SystemColors.Info
        Me.RadioModeAffichageJournalier.Location = New System.Drawing.Point(136, 25)
        Me.RadioModeAffichageJournalier.Name = "RadioModeAffichageJournalier"
        Me.RadioModeAffichageJournalier.Size = New System.Drawing.Size(85, 17)
        Me.RadioModeAffichageJournalier.TabIndex = 0
        Me.RadioModeAffichageJournalier.Text = "Journalier"
        Me.RadioModeAffichageJournalier.UseVisualStyleBackColor = False
        '
        'CboHauteurLigne
        '
        Me.CboHauteurLigne.ListNombreAAfficher = Nothing
        Me.CboHauteurLigne.Location = New System.Drawing.Point(162, 84)
        Me.CboHauteurLigne.Margin = New System.Windows.Forms.Padding(4)
        Me.CboHauteurLigne.Name = "CboHauteurLigne"
        Me.CboHauteurLigne.SelectedNombre = 0
        Me.CboHauteurLigne.Size = New System.Drawing.Size(59, 22)
        Me.CboHauteurLigne.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Hauteur ligne "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DTP_HeureFinJournee)
        Me.GroupBox2.Controls.Add(Me.DTP_HeureDebutJournee)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 170)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(284, 78)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Horaires Planning journalier"
        '
        'DTP_HeureFinJournee
        '
        Me.DTP_HeureFinJournee.DTP_DateWidth = 0
        Me.DTP_HeureFinJournee.DTP_TimeWidth = 0
        Me.DTP_HeureFinJournee.Location = New System.Drawing.Point(144, 49)
        Me.DTP_HeureFinJournee.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureFinJournee.ModeDateSeule = False
        Me.DTP_HeureFinJournee.ModeHeureSeul = False
        Me.DTP_HeureFinJournee.Name = "DTP_HeureFinJournee"
        Me.DTP_HeureFinJournee.ShowUpDownDate = False
        Me.DTP_HeureFinJournee.ShowUpDownTime = True
        Me.DTP_HeureFinJournee.Size = New System.Drawing.Size(118, 22)
        Me.DTP_HeureFinJournee.TabIndex = 19
        Me.DTP_HeureFinJournee.TypeFormatDate = Nothing
        Me.DTP_HeureFinJournee.TypeFormatTime = Nothing
        '
        'DTP_HeureDebutJournee
        '
        Me.DTP_HeureDebutJournee.DTP_DateWidth = 0
        Me.DTP_HeureDebutJournee.DTP_TimeWidth = 0
        Me.DTP_HeureDebutJournee.Location = New System.Drawing.Point(145, 20)
        Me.DTP_HeureDebutJournee.Margin = New System.Windows.Forms.Padding(4)
        Me.DTP_HeureDebutJournee.ModeDateSeule = False
        Me.DTP_HeureDebutJournee.ModeHeureSeul = False
        Me.DTP_HeureDebutJournee.Name = "DTP_HeureDebutJournee"
        Me.DTP_HeureDebutJournee.ShowUpDownDate = False
        Me.DTP_HeureDebutJournee.ShowUpDownTime = True
        Me.DTP_HeureDebutJournee.Size = New System.Drawing.Size(118, 22)
        Me.DTP_HeureDebutJournee.TabIndex = 18
        Me.DTP_HeureDebutJournee.TypeFormatDate = Nothing
        Me.DTP_HeureDebutJournee.TypeFormatTime = Nothing
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(53, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Heure début"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(66, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Heure fin"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.galrarix.soltetia.UiLibForm.My.Resources.Resources.aide_32
        Me.PictureBox1.Location = New System.Drawing.Point(687, 409)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'ChkUseLocationLiee
        '
        Me.ChkUseLocationLiee.AutoSize = True
        Me.ChkUseLocationLiee.Location = New System.Drawing.Point(341, 418)
        Me.ChkUseLocationLiee.Name = "ChkUseLocationLiee"
        Me.ChkUseLocationLiee.Size = New System.Drawing.Size(292, 17)
        Me.ChkUseLocationLiee.TabIndex = 20
        Me.ChkUseLocationLiee.Text = "Utiliser le mode location liée (1 élément loué = 1 location)"
        Me.ChkUseLocationLiee.UseVisualStyleBackColor = True
        '
        'ChkProlongationAuto
        '
        Me.ChkProlongationAuto.AutoSize = True
        Me.ChkProlongationAuto.Location = New System.Drawing.Point(341, 447)
        Me.ChkProlongationAuto.Name = "ChkProlongationAuto"
        Me.ChkProlongationAuto.Size = New System.Drawing.Size(326, 17)
        Me.ChkProlongationAuto.TabIndex = 35
        Me.ChkProlongationAuto.Text = " Prolonger automatiquement les locations non cloturées (1x jour)"
        Me.ChkProlongationAuto.UseVisualStyleBackColor = True
        '
        'ToolTipHelp
        '
        Me.ToolTipHelp.AutoPopDelay = 30000
        Me.ToolTipHelp.InitialDelay = 500
        Me.ToolTipHelp.ReshowDelay = 100
        Me.ToolTipHelp.ShowAlways = True
        '
        'ChkShowTooltipEvt
        '
        Me.ChkShowTooltipEvt.AutoSize = True
        Me.ChkShowTooltipEvt.Location = New System.Drawing.Point(341, 361)
        Me.ChkShowTooltipEvt.Name = "ChkShowTooltipEvt"
        Me.ChkShowTooltipEvt.Size = New System.Drawing.Size(217, 17)
        Me.ChkShowTooltipEvt.TabIndex = 44
        Me.ChkShowTooltipEvt.Text = "Afficher infobulle au survol barre location"
        Me.ChkShowTooltipEvt.UseVisualStyleBackColor = True
        '
        'CtrlParamGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxParamGeneral)
        Me.Name = "CtrlParamGeneral"
        Me.Size = New System.Drawing.Size(1018, 498)
        Me.GroupBoxParamGeneral.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GroupBoxParamGeneral As System.Windows.Forms.GroupBox
    Public WithEvents ChkAutoriseModifEvtAnterieur As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoriseModifEvtEnCours As System.Windows.Forms.CheckBox
    Public WithEvents RadioModeAffichageMensuel As System.Windows.Forms.RadioButton
    Public WithEvents RadioModeAffichageJournalier As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents CboHauteurLigne As CboSimpleInteger
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CboNbMoisAAfficher As CboSimpleInteger
    Public WithEvents lblvpro As System.Windows.Forms.Label
    Public WithEvents lblvpro2 As System.Windows.Forms.Label
    Public WithEvents btnGestionUsers As System.Windows.Forms.Button
    Public WithEvents chkUseGestionUser As System.Windows.Forms.CheckBox
    Public WithEvents CboNbPeriodeJour As CboSimpleInteger
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ChkUseLocationLiee As System.Windows.Forms.CheckBox
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents ToolTipHelp As System.Windows.Forms.ToolTip
    Public WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents ChkProlongationAuto As System.Windows.Forms.CheckBox
    Public WithEvents lblvpro3 As System.Windows.Forms.Label
    Public WithEvents ChkChargementAutoInfoEvt As System.Windows.Forms.CheckBox
    Public WithEvents ChkGereLivraisonLoc As System.Windows.Forms.CheckBox
    Public WithEvents DTP_HeureFinJournee As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Public WithEvents DTP_HeureDebutJournee As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CtrParamlJeuCouleurs1 As galrarix.soltetia.UiLibForm.CtrParamlJeuCouleurs
    Public WithEvents ChkControlAccessoire As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents DTP_HeureFinLoc As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Public WithEvents DTP_HeureDebutLoc As galrarix.soltetia.UiLibForm.CtrlTimePiker
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents chkShowTelInAdresse As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowTooltipEvt As System.Windows.Forms.CheckBox

End Class
