<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlLocation
    Inherits System.Windows.Forms.UserControl

    'Control remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlLocation))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PanelLocation = New System.Windows.Forms.Panel()
        Me.lblMessModifInterdite = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabControlLoc = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CtrlDTP_FinLoc = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.CtrlDTP_DebutLoc = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.chkCloturee = New System.Windows.Forms.CheckBox()
        Me.CboAgenceRetour = New galrarix.soltetia.UiLibForm.CboAgence()
        Me.CboAgenceDepart = New galrarix.soltetia.UiLibForm.CboAgence()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboChantier1 = New galrarix.soltetia.UiLibForm.CboChantier()
        Me.lblCodeAffectation = New System.Windows.Forms.Label()
        Me.LabelElementLoues = New System.Windows.Forms.Label()
        Me.CtrlItemsTV1 = New galrarix.soltetia.UiLibForm.CtrlItemsTV()
        Me.PictOpenColorDialog = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCoulFond = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.GroupBoxClient = New System.Windows.Forms.GroupBox()
        Me.btnCreateNewClient = New System.Windows.Forms.Button()
        Me.CboClient1 = New galrarix.soltetia.UiLibForm.CboClient()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtIdLoc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBoxTarification = New System.Windows.Forms.GroupBox()
        Me.CtrlTarificationLocation1 = New galrarix.soltetia.UiLibForm.CtrlTarificationLocation()
        Me.CboModeleTarification1 = New galrarix.soltetia.UiLibForm.CboModeleTarification()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ChkUseTarification = New System.Windows.Forms.CheckBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.CtrlFichierJoints1 = New galrarix.soltetia.UiLib.CtrlFichierJoints()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ChkAppliqDepotGarantie = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDepotGarantie = New System.Windows.Forms.GroupBox()
        Me.CtrlDepotGarantie1 = New galrarix.soltetia.UiLibForm.CtrlDepotGarantie()
        Me.ChkUseCaution = New System.Windows.Forms.CheckBox()
        Me.GroupBoxCaution = New System.Windows.Forms.GroupBox()
        Me.CtrlCaution1 = New galrarix.soltetia.UiLibForm.CtrlCaution()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBoxAcompte = New System.Windows.Forms.GroupBox()
        Me.CtrlAcompte1 = New galrarix.soltetia.UiLibForm.CtrlAcompte()
        Me.ChkAppliqueAcompte = New System.Windows.Forms.CheckBox()
        Me.GroupBoxArrhes = New System.Windows.Forms.GroupBox()
        Me.CtrlArrhes1 = New galrarix.soltetia.UiLibForm.CtrlArrhes()
        Me.ChkAppliqArrhes = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CtrlLabelUniteMonnaie5 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie4 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie3 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie2 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.txtFraisReparation = New System.Windows.Forms.TextBox()
        Me.txtMontantDegat = New System.Windows.Forms.TextBox()
        Me.txtFraisCarburant = New System.Windows.Forms.TextBox()
        Me.txtFraisNettoyage = New System.Windows.Forms.TextBox()
        Me.txtFraisMiseEnService = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CtrlTarificationSpecifBienImmo1 = New galrarix.soltetia.UiLibForm.CtrlTarificationSpecifBienImmo()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLocation.SuspendLayout()
        Me.TabControlLoc.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictOpenColorDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxClient.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBoxTarification.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBoxDepotGarantie.SuspendLayout()
        Me.GroupBoxCaution.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBoxAcompte.SuspendLayout()
        Me.GroupBoxArrhes.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'PanelLocation
        '
        Me.PanelLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLocation.Controls.Add(Me.lblMessModifInterdite)
        Me.PanelLocation.Controls.Add(Me.Label11)
        Me.PanelLocation.Controls.Add(Me.TabControlLoc)
        Me.PanelLocation.Location = New System.Drawing.Point(3, 3)
        Me.PanelLocation.Name = "PanelLocation"
        Me.PanelLocation.Size = New System.Drawing.Size(851, 500)
        Me.PanelLocation.TabIndex = 32
        '
        'lblMessModifInterdite
        '
        Me.lblMessModifInterdite.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblMessModifInterdite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessModifInterdite.ForeColor = System.Drawing.Color.Red
        Me.lblMessModifInterdite.Location = New System.Drawing.Point(6, 2)
        Me.lblMessModifInterdite.Name = "lblMessModifInterdite"
        Me.lblMessModifInterdite.Size = New System.Drawing.Size(836, 13)
        Me.lblMessModifInterdite.TabIndex = 63
        Me.lblMessModifInterdite.Text = "modif interdite"
        Me.lblMessModifInterdite.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(849, 49)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "Location"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControlLoc
        '
        Me.TabControlLoc.Controls.Add(Me.TabPage1)
        Me.TabControlLoc.Controls.Add(Me.TabPage3)
        Me.TabControlLoc.Controls.Add(Me.TabPage6)
        Me.TabControlLoc.Controls.Add(Me.TabPage4)
        Me.TabControlLoc.Controls.Add(Me.TabPage5)
        Me.TabControlLoc.Controls.Add(Me.TabPage2)
        Me.TabControlLoc.Location = New System.Drawing.Point(6, 52)
        Me.TabControlLoc.Name = "TabControlLoc"
        Me.TabControlLoc.SelectedIndex = 0
        Me.TabControlLoc.Size = New System.Drawing.Size(840, 443)
        Me.TabControlLoc.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(832, 417)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "   Paramètres de base   "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CtrlDTP_FinLoc)
        Me.GroupBox1.Controls.Add(Me.CtrlDTP_DebutLoc)
        Me.GroupBox1.Controls.Add(Me.chkCloturee)
        Me.GroupBox1.Controls.Add(Me.CboAgenceRetour)
        Me.GroupBox1.Controls.Add(Me.CboAgenceDepart)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CboChantier1)
        Me.GroupBox1.Controls.Add(Me.lblCodeAffectation)
        Me.GroupBox1.Controls.Add(Me.LabelElementLoues)
        Me.GroupBox1.Controls.Add(Me.CtrlItemsTV1)
        Me.GroupBox1.Controls.Add(Me.PictOpenColorDialog)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtCoulFond)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtLibelle)
        Me.GroupBox1.Controls.Add(Me.GroupBoxClient)
        Me.GroupBox1.Controls.Add(Me.txtIdLoc)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtRemarque)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(814, 395)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CtrlDTP_FinLoc
        '
        Me.CtrlDTP_FinLoc.DTP_DateWidth = 0
        Me.CtrlDTP_FinLoc.DTP_TimeWidth = 0
        Me.CtrlDTP_FinLoc.Location = New System.Drawing.Point(112, 104)
        Me.CtrlDTP_FinLoc.ModeDateSeule = False
        Me.CtrlDTP_FinLoc.ModeHeureSeul = False
        Me.CtrlDTP_FinLoc.Name = "CtrlDTP_FinLoc"
        Me.CtrlDTP_FinLoc.ShowUpDownDate = False
        Me.CtrlDTP_FinLoc.ShowUpDownTime = True
        Me.CtrlDTP_FinLoc.Size = New System.Drawing.Size(234, 22)
        Me.CtrlDTP_FinLoc.TabIndex = 72
        Me.CtrlDTP_FinLoc.TypeFormatDate = Nothing
        Me.CtrlDTP_FinLoc.TypeFormatTime = Nothing
        '
        'CtrlDTP_DebutLoc
        '
        Me.CtrlDTP_DebutLoc.DTP_DateWidth = 0
        Me.CtrlDTP_DebutLoc.DTP_TimeWidth = 0
        Me.CtrlDTP_DebutLoc.Location = New System.Drawing.Point(112, 75)
        Me.CtrlDTP_DebutLoc.ModeDateSeule = False
        Me.CtrlDTP_DebutLoc.ModeHeureSeul = False
        Me.CtrlDTP_DebutLoc.Name = "CtrlDTP_DebutLoc"
        Me.CtrlDTP_DebutLoc.ShowUpDownDate = False
        Me.CtrlDTP_DebutLoc.ShowUpDownTime = True
        Me.CtrlDTP_DebutLoc.Size = New System.Drawing.Size(234, 22)
        Me.CtrlDTP_DebutLoc.TabIndex = 71
        Me.CtrlDTP_DebutLoc.TypeFormatDate = Nothing
        Me.CtrlDTP_DebutLoc.TypeFormatTime = Nothing
        '
        'chkCloturee
        '
        Me.chkCloturee.AutoSize = True
        Me.chkCloturee.Location = New System.Drawing.Point(209, 21)
        Me.chkCloturee.Name = "chkCloturee"
        Me.chkCloturee.Size = New System.Drawing.Size(241, 17)
        Me.chkCloturee.TabIndex = 70
        Me.chkCloturee.Text = "Location terminée - Stopper prolongation auto"
        Me.chkCloturee.UseVisualStyleBackColor = True
        '
        'CboAgenceRetour
        '
        Me.CboAgenceRetour.BlockEnvoiEvtCboSelected = False
        Me.CboAgenceRetour.Location = New System.Drawing.Point(565, 108)
        Me.CboAgenceRetour.Margin = New System.Windows.Forms.Padding(4)
        Me.CboAgenceRetour.Name = "CboAgenceRetour"
        Me.CboAgenceRetour.ShowElementAucun = True
        Me.CboAgenceRetour.ShowTousLesElements = False
        Me.CboAgenceRetour.Size = New System.Drawing.Size(227, 23)
        Me.CboAgenceRetour.TabIndex = 69
        '
        'CboAgenceDepart
        '
        Me.CboAgenceDepart.BlockEnvoiEvtCboSelected = False
        Me.CboAgenceDepart.Location = New System.Drawing.Point(565, 79)
        Me.CboAgenceDepart.Margin = New System.Windows.Forms.Padding(4)
        Me.CboAgenceDepart.Name = "CboAgenceDepart"
        Me.CboAgenceDepart.ShowElementAucun = True
        Me.CboAgenceDepart.ShowTousLesElements = False
        Me.CboAgenceDepart.Size = New System.Drawing.Size(227, 23)
        Me.CboAgenceDepart.TabIndex = 68
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(470, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 67
        Me.Label6.Text = "Agence de retour"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(468, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Agence de départ"
        '
        'CboChantier1
        '
        Me.CboChantier1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False
        Me.CboChantier1.IdAgence = 0
        Me.CboChantier1.Location = New System.Drawing.Point(565, 19)
        Me.CboChantier1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboChantier1.Name = "CboChantier1"
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ShowTousLesElements = False
        Me.CboChantier1.Size = New System.Drawing.Size(227, 23)
        Me.CboChantier1.TabIndex = 65
        '
        'lblCodeAffectation
        '
        Me.lblCodeAffectation.AutoSize = True
        Me.lblCodeAffectation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodeAffectation.Location = New System.Drawing.Point(473, 22)
        Me.lblCodeAffectation.Name = "lblCodeAffectation"
        Me.lblCodeAffectation.Size = New System.Drawing.Size(87, 13)
        Me.lblCodeAffectation.TabIndex = 64
        Me.lblCodeAffectation.Text = "Code Chantier"
        '
        'LabelElementLoues
        '
        Me.LabelElementLoues.AutoSize = True
        Me.LabelElementLoues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelElementLoues.Location = New System.Drawing.Point(397, 146)
        Me.LabelElementLoues.Name = "LabelElementLoues"
        Me.LabelElementLoues.Size = New System.Drawing.Size(101, 13)
        Me.LabelElementLoues.TabIndex = 63
        Me.LabelElementLoues.Text = "Eléments à louer"
        '
        'CtrlItemsTV1
        '
        Me.CtrlItemsTV1.AfficheAccessoire = True
        Me.CtrlItemsTV1.AfficheNodeTousLesElements = False
        Me.CtrlItemsTV1.AfficherUniquementGroupItem = False
        Me.CtrlItemsTV1.AfficherUniquementItemDisplayed = True
        Me.CtrlItemsTV1.AppContext = Nothing
        Me.CtrlItemsTV1.AutorisePro = False
        Me.CtrlItemsTV1.CurrentChantier = Nothing
        Me.CtrlItemsTV1.InterdireModifTV = False
        Me.CtrlItemsTV1.ItemGroupTypes = Nothing
        Me.CtrlItemsTV1.Location = New System.Drawing.Point(400, 165)
        Me.CtrlItemsTV1.lstRestrictionIdItemInTV = Nothing
        Me.CtrlItemsTV1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlItemsTV1.Name = "CtrlItemsTV1"
        Me.CtrlItemsTV1.Size = New System.Drawing.Size(392, 228)
        Me.CtrlItemsTV1.TabIndex = 5
        '
        'PictOpenColorDialog
        '
        Me.PictOpenColorDialog.Image = CType(resources.GetObject("PictOpenColorDialog.Image"), System.Drawing.Image)
        Me.PictOpenColorDialog.Location = New System.Drawing.Point(184, 253)
        Me.PictOpenColorDialog.Name = "PictOpenColorDialog"
        Me.PictOpenColorDialog.Size = New System.Drawing.Size(14, 14)
        Me.PictOpenColorDialog.TabIndex = 56
        Me.PictOpenColorDialog.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 13)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Fin location"
        '
        'txtCoulFond
        '
        Me.txtCoulFond.Location = New System.Drawing.Point(209, 251)
        Me.txtCoulFond.MaxLength = 11
        Me.txtCoulFond.Name = "txtCoulFond"
        Me.txtCoulFond.Size = New System.Drawing.Size(109, 20)
        Me.txtCoulFond.TabIndex = 54
        Me.txtCoulFond.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 294)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "Remarque"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Début location"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(136, 251)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 19)
        Me.PictureBox1.TabIndex = 55
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Titre"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 254)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Couleur sur le planning"
        '
        'txtLibelle
        '
        Me.txtLibelle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLibelle.Location = New System.Drawing.Point(111, 47)
        Me.txtLibelle.MaxLength = 99
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(448, 20)
        Me.txtLibelle.TabIndex = 0
        '
        'GroupBoxClient
        '
        Me.GroupBoxClient.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxClient.Controls.Add(Me.btnCreateNewClient)
        Me.GroupBoxClient.Controls.Add(Me.CboClient1)
        Me.GroupBoxClient.Controls.Add(Me.Label8)
        Me.GroupBoxClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxClient.Location = New System.Drawing.Point(15, 146)
        Me.GroupBoxClient.Name = "GroupBoxClient"
        Me.GroupBoxClient.Size = New System.Drawing.Size(368, 81)
        Me.GroupBoxClient.TabIndex = 3
        Me.GroupBoxClient.TabStop = False
        Me.GroupBoxClient.Text = "Client"
        '
        'btnCreateNewClient
        '
        Me.btnCreateNewClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateNewClient.Location = New System.Drawing.Point(211, 15)
        Me.btnCreateNewClient.Name = "btnCreateNewClient"
        Me.btnCreateNewClient.Size = New System.Drawing.Size(128, 23)
        Me.btnCreateNewClient.TabIndex = 1
        Me.btnCreateNewClient.Text = "Créer nouveau client"
        Me.btnCreateNewClient.UseVisualStyleBackColor = True
        '
        'CboClient1
        '
        Me.CboClient1.Location = New System.Drawing.Point(70, 41)
        Me.CboClient1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboClient1.Name = "CboClient1"
        Me.CboClient1.ShowElementAucun = True
        Me.CboClient1.ShowTousLesElements = False
        Me.CboClient1.Size = New System.Drawing.Size(269, 23)
        Me.CboClient1.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(30, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Client"
        '
        'txtIdLoc
        '
        Me.txtIdLoc.Location = New System.Drawing.Point(112, 19)
        Me.txtIdLoc.Name = "txtIdLoc"
        Me.txtIdLoc.ReadOnly = True
        Me.txtIdLoc.Size = New System.Drawing.Size(79, 20)
        Me.txtIdLoc.TabIndex = 45
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Numéro location"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(74, 291)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(309, 93)
        Me.txtRemarque.TabIndex = 4
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.GroupBoxTarification)
        Me.TabPage3.Controls.Add(Me.ChkUseTarification)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(832, 417)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "   Tarification de base   "
        '
        'GroupBoxTarification
        '
        Me.GroupBoxTarification.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxTarification.Controls.Add(Me.CtrlTarificationLocation1)
        Me.GroupBoxTarification.Controls.Add(Me.CboModeleTarification1)
        Me.GroupBoxTarification.Controls.Add(Me.Label7)
        Me.GroupBoxTarification.Location = New System.Drawing.Point(16, 43)
        Me.GroupBoxTarification.Name = "GroupBoxTarification"
        Me.GroupBoxTarification.Size = New System.Drawing.Size(810, 399)
        Me.GroupBoxTarification.TabIndex = 1
        Me.GroupBoxTarification.TabStop = False
        '
        'CtrlTarificationLocation1
        '
        Me.CtrlTarificationLocation1.AfficheElementAucun = False
        Me.CtrlTarificationLocation1.AppContext = Nothing
        Me.CtrlTarificationLocation1.BackColor = System.Drawing.SystemColors.Control
        Me.CtrlTarificationLocation1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrlTarificationLocation1.CtrlActif = True
        Me.CtrlTarificationLocation1.CurrentTarification = Nothing
        Me.CtrlTarificationLocation1.Location = New System.Drawing.Point(6, 50)
        Me.CtrlTarificationLocation1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlTarificationLocation1.MinimumSize = New System.Drawing.Size(362, 300)
        Me.CtrlTarificationLocation1.Name = "CtrlTarificationLocation1"
        Me.CtrlTarificationLocation1.PoucentageReductionDuClient = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtrlTarificationLocation1.Size = New System.Drawing.Size(801, 318)
        Me.CtrlTarificationLocation1.TabIndex = 1
        Me.CtrlTarificationLocation1.TmpFormule = Nothing
        Me.CtrlTarificationLocation1.TypeTotal = CType(1, Short)
        '
        'CboModeleTarification1
        '
        Me.CboModeleTarification1.Location = New System.Drawing.Point(97, 18)
        Me.CboModeleTarification1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboModeleTarification1.Name = "CboModeleTarification1"
        Me.CboModeleTarification1.ShowElementAucun = True
        Me.CboModeleTarification1.Size = New System.Drawing.Size(296, 23)
        Me.CboModeleTarification1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Modèle prédéfini"
        '
        'ChkUseTarification
        '
        Me.ChkUseTarification.AutoSize = True
        Me.ChkUseTarification.Checked = True
        Me.ChkUseTarification.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUseTarification.Location = New System.Drawing.Point(16, 20)
        Me.ChkUseTarification.Name = "ChkUseTarification"
        Me.ChkUseTarification.Size = New System.Drawing.Size(218, 17)
        Me.ChkUseTarification.TabIndex = 0
        Me.ChkUseTarification.Text = "Appliquer une tarification à cette location"
        Me.ChkUseTarification.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label43)
        Me.TabPage6.Controls.Add(Me.ElementHost1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(832, 417)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "  Documents location "
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label43.Location = New System.Drawing.Point(15, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(394, 15)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "Vous pouvez ajouter ici des fichiers concernant la location et la livraison"
        '
        'ElementHost1
        '
        Me.ElementHost1.Location = New System.Drawing.Point(6, 39)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(820, 372)
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.CtrlFichierJoints1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.ChkAppliqDepotGarantie)
        Me.TabPage4.Controls.Add(Me.GroupBoxDepotGarantie)
        Me.TabPage4.Controls.Add(Me.ChkUseCaution)
        Me.TabPage4.Controls.Add(Me.GroupBoxCaution)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(832, 417)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "  Caution / Dépôt Garantie  "
        '
        'ChkAppliqDepotGarantie
        '
        Me.ChkAppliqDepotGarantie.AutoSize = True
        Me.ChkAppliqDepotGarantie.Location = New System.Drawing.Point(423, 32)
        Me.ChkAppliqDepotGarantie.Name = "ChkAppliqDepotGarantie"
        Me.ChkAppliqDepotGarantie.Size = New System.Drawing.Size(171, 17)
        Me.ChkAppliqDepotGarantie.TabIndex = 5
        Me.ChkAppliqDepotGarantie.Text = "Appliquer un dépôt de garantie"
        Me.ChkAppliqDepotGarantie.UseVisualStyleBackColor = True
        '
        'GroupBoxDepotGarantie
        '
        Me.GroupBoxDepotGarantie.Controls.Add(Me.CtrlDepotGarantie1)
        Me.GroupBoxDepotGarantie.Enabled = False
        Me.GroupBoxDepotGarantie.Location = New System.Drawing.Point(423, 78)
        Me.GroupBoxDepotGarantie.Name = "GroupBoxDepotGarantie"
        Me.GroupBoxDepotGarantie.Size = New System.Drawing.Size(394, 307)
        Me.GroupBoxDepotGarantie.TabIndex = 1
        Me.GroupBoxDepotGarantie.TabStop = False
        Me.GroupBoxDepotGarantie.Text = "Dépot de garantie"
        '
        'CtrlDepotGarantie1
        '
        Me.CtrlDepotGarantie1.CurrentDepotGarantie = Nothing
        Me.CtrlDepotGarantie1.Location = New System.Drawing.Point(9, 24)
        Me.CtrlDepotGarantie1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlDepotGarantie1.Name = "CtrlDepotGarantie1"
        Me.CtrlDepotGarantie1.Size = New System.Drawing.Size(367, 274)
        Me.CtrlDepotGarantie1.TabIndex = 1
        '
        'ChkUseCaution
        '
        Me.ChkUseCaution.AutoSize = True
        Me.ChkUseCaution.Location = New System.Drawing.Point(25, 32)
        Me.ChkUseCaution.Name = "ChkUseCaution"
        Me.ChkUseCaution.Size = New System.Drawing.Size(130, 17)
        Me.ChkUseCaution.TabIndex = 0
        Me.ChkUseCaution.Text = "Appliquer une Caution"
        Me.ChkUseCaution.UseVisualStyleBackColor = True
        '
        'GroupBoxCaution
        '
        Me.GroupBoxCaution.Controls.Add(Me.CtrlCaution1)
        Me.GroupBoxCaution.Enabled = False
        Me.GroupBoxCaution.Location = New System.Drawing.Point(25, 78)
        Me.GroupBoxCaution.Name = "GroupBoxCaution"
        Me.GroupBoxCaution.Size = New System.Drawing.Size(379, 307)
        Me.GroupBoxCaution.TabIndex = 0
        Me.GroupBoxCaution.TabStop = False
        Me.GroupBoxCaution.Text = "Caution"
        '
        'CtrlCaution1
        '
        Me.CtrlCaution1.CurrentCaution = Nothing
        Me.CtrlCaution1.Location = New System.Drawing.Point(24, 19)
        Me.CtrlCaution1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlCaution1.Name = "CtrlCaution1"
        Me.CtrlCaution1.Size = New System.Drawing.Size(349, 274)
        Me.CtrlCaution1.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.GroupBoxAcompte)
        Me.TabPage5.Controls.Add(Me.ChkAppliqueAcompte)
        Me.TabPage5.Controls.Add(Me.GroupBoxArrhes)
        Me.TabPage5.Controls.Add(Me.ChkAppliqArrhes)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(832, 417)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "  Arrhes / Acompte  "
        '
        'GroupBoxAcompte
        '
        Me.GroupBoxAcompte.Controls.Add(Me.CtrlAcompte1)
        Me.GroupBoxAcompte.Enabled = False
        Me.GroupBoxAcompte.Location = New System.Drawing.Point(416, 85)
        Me.GroupBoxAcompte.Name = "GroupBoxAcompte"
        Me.GroupBoxAcompte.Size = New System.Drawing.Size(394, 305)
        Me.GroupBoxAcompte.TabIndex = 4
        Me.GroupBoxAcompte.TabStop = False
        Me.GroupBoxAcompte.Text = "Acompte"
        '
        'CtrlAcompte1
        '
        Me.CtrlAcompte1.CurrentAcompte = Nothing
        Me.CtrlAcompte1.Location = New System.Drawing.Point(29, 25)
        Me.CtrlAcompte1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlAcompte1.Name = "CtrlAcompte1"
        Me.CtrlAcompte1.Size = New System.Drawing.Size(341, 274)
        Me.CtrlAcompte1.TabIndex = 0
        '
        'ChkAppliqueAcompte
        '
        Me.ChkAppliqueAcompte.AutoSize = True
        Me.ChkAppliqueAcompte.Location = New System.Drawing.Point(416, 38)
        Me.ChkAppliqueAcompte.Name = "ChkAppliqueAcompte"
        Me.ChkAppliqueAcompte.Size = New System.Drawing.Size(130, 17)
        Me.ChkAppliqueAcompte.TabIndex = 3
        Me.ChkAppliqueAcompte.Text = "Appliquer un Acompte"
        Me.ChkAppliqueAcompte.UseVisualStyleBackColor = True
        '
        'GroupBoxArrhes
        '
        Me.GroupBoxArrhes.Controls.Add(Me.CtrlArrhes1)
        Me.GroupBoxArrhes.Enabled = False
        Me.GroupBoxArrhes.Location = New System.Drawing.Point(22, 85)
        Me.GroupBoxArrhes.Name = "GroupBoxArrhes"
        Me.GroupBoxArrhes.Size = New System.Drawing.Size(366, 305)
        Me.GroupBoxArrhes.TabIndex = 2
        Me.GroupBoxArrhes.TabStop = False
        Me.GroupBoxArrhes.Text = "Arrhes"
        '
        'CtrlArrhes1
        '
        Me.CtrlArrhes1.CurrentArrhes = Nothing
        Me.CtrlArrhes1.Location = New System.Drawing.Point(6, 19)
        Me.CtrlArrhes1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlArrhes1.Name = "CtrlArrhes1"
        Me.CtrlArrhes1.Size = New System.Drawing.Size(344, 274)
        Me.CtrlArrhes1.TabIndex = 0
        '
        'ChkAppliqArrhes
        '
        Me.ChkAppliqArrhes.AutoSize = True
        Me.ChkAppliqArrhes.Location = New System.Drawing.Point(28, 38)
        Me.ChkAppliqArrhes.Name = "ChkAppliqArrhes"
        Me.ChkAppliqArrhes.Size = New System.Drawing.Size(123, 17)
        Me.ChkAppliqArrhes.TabIndex = 1
        Me.ChkAppliqArrhes.Text = "Appliquer des Arrhes"
        Me.ChkAppliqArrhes.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.CtrlTarificationSpecifBienImmo1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(832, 417)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "   Tarifications spécifiques   "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CtrlLabelUniteMonnaie5)
        Me.GroupBox2.Controls.Add(Me.CtrlLabelUniteMonnaie4)
        Me.GroupBox2.Controls.Add(Me.CtrlLabelUniteMonnaie3)
        Me.GroupBox2.Controls.Add(Me.CtrlLabelUniteMonnaie2)
        Me.GroupBox2.Controls.Add(Me.CtrlLabelUniteMonnaie1)
        Me.GroupBox2.Controls.Add(Me.txtFraisReparation)
        Me.GroupBox2.Controls.Add(Me.txtMontantDegat)
        Me.GroupBox2.Controls.Add(Me.txtFraisCarburant)
        Me.GroupBox2.Controls.Add(Me.txtFraisNettoyage)
        Me.GroupBox2.Controls.Add(Me.txtFraisMiseEnService)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(17, 283)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(809, 116)
        Me.GroupBox2.TabIndex = 358
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tarification spécifique Véhicules / Matériels"
        '
        'CtrlLabelUniteMonnaie5
        '
        Me.CtrlLabelUniteMonnaie5.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie5.AutoSize = True
        Me.CtrlLabelUniteMonnaie5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie5.Location = New System.Drawing.Point(226, 81)
        Me.CtrlLabelUniteMonnaie5.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLabelUniteMonnaie5.Name = "CtrlLabelUniteMonnaie5"
        Me.CtrlLabelUniteMonnaie5.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie5.TabIndex = 372
        '
        'CtrlLabelUniteMonnaie4
        '
        Me.CtrlLabelUniteMonnaie4.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie4.AutoSize = True
        Me.CtrlLabelUniteMonnaie4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie4.Location = New System.Drawing.Point(226, 56)
        Me.CtrlLabelUniteMonnaie4.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLabelUniteMonnaie4.Name = "CtrlLabelUniteMonnaie4"
        Me.CtrlLabelUniteMonnaie4.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie4.TabIndex = 371
        '
        'CtrlLabelUniteMonnaie3
        '
        Me.CtrlLabelUniteMonnaie3.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie3.AutoSize = True
        Me.CtrlLabelUniteMonnaie3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie3.Location = New System.Drawing.Point(226, 31)
        Me.CtrlLabelUniteMonnaie3.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLabelUniteMonnaie3.Name = "CtrlLabelUniteMonnaie3"
        Me.CtrlLabelUniteMonnaie3.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie3.TabIndex = 370
        '
        'CtrlLabelUniteMonnaie2
        '
        Me.CtrlLabelUniteMonnaie2.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie2.AutoSize = True
        Me.CtrlLabelUniteMonnaie2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie2.Location = New System.Drawing.Point(450, 56)
        Me.CtrlLabelUniteMonnaie2.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLabelUniteMonnaie2.Name = "CtrlLabelUniteMonnaie2"
        Me.CtrlLabelUniteMonnaie2.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie2.TabIndex = 369
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie1.AutoSize = True
        Me.CtrlLabelUniteMonnaie1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(450, 34)
        Me.CtrlLabelUniteMonnaie1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 368
        '
        'txtFraisReparation
        '
        Me.txtFraisReparation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFraisReparation.Location = New System.Drawing.Point(368, 28)
        Me.txtFraisReparation.Name = "txtFraisReparation"
        Me.txtFraisReparation.Size = New System.Drawing.Size(76, 20)
        Me.txtFraisReparation.TabIndex = 367
        '
        'txtMontantDegat
        '
        Me.txtMontantDegat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantDegat.Location = New System.Drawing.Point(368, 53)
        Me.txtMontantDegat.Name = "txtMontantDegat"
        Me.txtMontantDegat.Size = New System.Drawing.Size(76, 20)
        Me.txtMontantDegat.TabIndex = 366
        '
        'txtFraisCarburant
        '
        Me.txtFraisCarburant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFraisCarburant.Location = New System.Drawing.Point(147, 78)
        Me.txtFraisCarburant.Name = "txtFraisCarburant"
        Me.txtFraisCarburant.Size = New System.Drawing.Size(73, 20)
        Me.txtFraisCarburant.TabIndex = 365
        '
        'txtFraisNettoyage
        '
        Me.txtFraisNettoyage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFraisNettoyage.Location = New System.Drawing.Point(147, 53)
        Me.txtFraisNettoyage.Name = "txtFraisNettoyage"
        Me.txtFraisNettoyage.Size = New System.Drawing.Size(73, 20)
        Me.txtFraisNettoyage.TabIndex = 364
        '
        'txtFraisMiseEnService
        '
        Me.txtFraisMiseEnService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFraisMiseEnService.Location = New System.Drawing.Point(147, 27)
        Me.txtFraisMiseEnService.Name = "txtFraisMiseEnService"
        Me.txtFraisMiseEnService.Size = New System.Drawing.Size(73, 20)
        Me.txtFraisMiseEnService.TabIndex = 363
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(303, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 362
        Me.Label10.Text = "Dégât"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(303, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 361
        Me.Label13.Text = "Réparation"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(21, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 360
        Me.Label14.Text = "Frais de nettoyage"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(21, 81)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 359
        Me.Label15.Text = "Carburant"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 13)
        Me.Label16.TabIndex = 358
        Me.Label16.Text = "Frais de mise en service"
        '
        'CtrlTarificationSpecifBienImmo1
        '
        Me.CtrlTarificationSpecifBienImmo1.AppContext = Nothing
        Me.CtrlTarificationSpecifBienImmo1.AutoScroll = True
        Me.CtrlTarificationSpecifBienImmo1.CtrlActif = True
        Me.CtrlTarificationSpecifBienImmo1.CurrentTarificationImmo = Nothing
        Me.CtrlTarificationSpecifBienImmo1.Location = New System.Drawing.Point(6, 3)
        Me.CtrlTarificationSpecifBienImmo1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlTarificationSpecifBienImmo1.MinimumSize = New System.Drawing.Size(478, 250)
        Me.CtrlTarificationSpecifBienImmo1.Name = "CtrlTarificationSpecifBienImmo1"
        Me.CtrlTarificationSpecifBienImmo1.Size = New System.Drawing.Size(823, 260)
        Me.CtrlTarificationSpecifBienImmo1.TabIndex = 0
        '
        'CtrlLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.PanelLocation)
        Me.Name = "CtrlLocation"
        Me.Size = New System.Drawing.Size(861, 506)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLocation.ResumeLayout(False)
        Me.TabControlLoc.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictOpenColorDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxClient.ResumeLayout(False)
        Me.GroupBoxClient.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBoxTarification.ResumeLayout(False)
        Me.GroupBoxTarification.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBoxDepotGarantie.ResumeLayout(False)
        Me.GroupBoxCaution.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBoxAcompte.ResumeLayout(False)
        Me.GroupBoxArrhes.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PanelLocation As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxClient As System.Windows.Forms.GroupBox
    Friend WithEvents btnCreateNewClient As System.Windows.Forms.Button
    Friend WithEvents CboClient1 As UiLibForm.CboClient
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtIdLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabControlLoc As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtCoulFond As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictOpenColorDialog As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ChkUseCaution As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxCaution As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTarification As System.Windows.Forms.GroupBox
    Friend WithEvents ChkUseTarification As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CboModeleTarification1 As UiLibForm.CboModeleTarification
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelElementLoues As System.Windows.Forms.Label
    Friend WithEvents CtrlItemsTV1 As UiLibForm.CtrlItemsTV
    Friend WithEvents CtrlTarificationLocation1 As UiLibForm.CtrlTarificationLocation
    Friend WithEvents lblMessModifInterdite As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxArrhes As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlArrhes1 As UiLibForm.CtrlArrhes
    Friend WithEvents ChkAppliqArrhes As System.Windows.Forms.CheckBox
    Friend WithEvents CtrlTarificationSpecifBienImmo1 As UiLibForm.CtrlTarificationSpecifBienImmo
    Friend WithEvents GroupBoxDepotGarantie As System.Windows.Forms.GroupBox
    Friend WithEvents ChkAppliqDepotGarantie As System.Windows.Forms.CheckBox
    Friend WithEvents CtrlDepotGarantie1 As UiLibForm.CtrlDepotGarantie
    Friend WithEvents ChkAppliqueAcompte As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxAcompte As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlAcompte1 As UiLibForm.CtrlAcompte
    Friend WithEvents CtrlCaution1 As UiLibForm.CtrlCaution
    Friend WithEvents lblCodeAffectation As System.Windows.Forms.Label
    Friend WithEvents CboChantier1 As UiLibForm.CboChantier
    Friend WithEvents CboAgenceRetour As UiLibForm.CboAgence
    Friend WithEvents CboAgenceDepart As UiLibForm.CboAgence
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFraisReparation As System.Windows.Forms.TextBox
    Friend WithEvents txtMontantDegat As System.Windows.Forms.TextBox
    Friend WithEvents txtFraisCarburant As System.Windows.Forms.TextBox
    Friend WithEvents txtFraisNettoyage As System.Windows.Forms.TextBox
    Friend WithEvents txtFraisMiseEnService As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CtrlLabelUniteMonnaie5 As UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie4 As UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie3 As UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie2 As UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie1 As UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents chkCloturee As System.Windows.Forms.CheckBox
    Friend WithEvents CtrlDTP_FinLoc As UiLibForm.CtrlDateTimePiker
    Friend WithEvents CtrlDTP_DebutLoc As UiLibForm.CtrlDateTimePiker
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend CtrlFichierJoints1 As UiLib.CtrlFichierJoints
    Friend WithEvents Label43 As System.Windows.Forms.Label

End Class
