<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTPTab4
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
        Me.ChkPublierInternet = New System.Windows.Forms.CheckBox()
        Me.lblPseudo = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBoxLocalisation = New System.Windows.Forms.GroupBox()
        Me.lblPays = New System.Windows.Forms.Label()
        Me.txtVille = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodePostalLieuObjet = New System.Windows.Forms.TextBox()
        Me.txtPseudo = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtPrixAnnonce = New System.Windows.Forms.TextBox()
        Me.lblPrix = New System.Windows.Forms.Label()
        Me.lblCat = New System.Windows.Forms.Label()
        Me.lblSousCat = New System.Windows.Forms.Label()
        Me.GroupBoxDetails = New System.Windows.Forms.GroupBox()
        Me.lblTitreAnnonce = New System.Windows.Forms.Label()
        Me.txtTitreAnnonce = New System.Windows.Forms.TextBox()
        Me.LienAnnonce = New System.Windows.Forms.LinkLabel()
        Me.lblvpro2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPrix_Mois_HS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Mois_BS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Mois_MS = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPrix_Semaine_HS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Semaine_BS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Semaine_MS = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPrix_Heure_HS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Jour_HS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Weekend_HS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Heure_MS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Jour_BS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Weekend_BS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Weekend_MS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Jour_MS = New System.Windows.Forms.TextBox()
        Me.txtPrix_Heure_BS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.CboCategorieAnnonceWpf1 = New CboCategorieAnnonceWpf()
        Me.ElementHost2 = New System.Windows.Forms.Integration.ElementHost()
        Me.CboSousCategorieAnnonceWpf1 = New CboSousCategorieAnnonceWpf()
        Me.CboPays1 = New CboPays()
        Me.CboVille1 = New CboVille()
        Me.CboDepartement1 = New CboDepartement()
        Me.CtrlWYSiWYG1 = New CtrlWYSiWYG()
        Me.CtrlLabelUniteMonnaie1 = New CtrlLabelUniteMonnaie()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxLocalisation.SuspendLayout()
        Me.GroupBoxDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkPublierInternet
        '
        Me.ChkPublierInternet.AutoSize = True
        Me.ChkPublierInternet.Location = New System.Drawing.Point(48, 23)
        Me.ChkPublierInternet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkPublierInternet.Name = "ChkPublierInternet"
        Me.ChkPublierInternet.Size = New System.Drawing.Size(442, 21)
        Me.ChkPublierInternet.TabIndex = 0
        Me.ChkPublierInternet.Text = "Publier une annonce du matériel sur le site internet LocaPlanning"
        Me.ChkPublierInternet.UseVisualStyleBackColor = True
        '
        'lblPseudo
        '
        Me.lblPseudo.AutoSize = True
        Me.lblPseudo.Location = New System.Drawing.Point(512, 64)
        Me.lblPseudo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPseudo.Name = "lblPseudo"
        Me.lblPseudo.Size = New System.Drawing.Size(94, 17)
        Me.lblPseudo.TabIndex = 365
        Me.lblPseudo.Text = "Votre Pseudo"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 66)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 17)
        Me.Label1.TabIndex = 371
        Me.Label1.Text = "Département"
        '
        'GroupBoxLocalisation
        '
        Me.GroupBoxLocalisation.Controls.Add(Me.CboPays1)
        Me.GroupBoxLocalisation.Controls.Add(Me.lblPays)
        Me.GroupBoxLocalisation.Controls.Add(Me.txtVille)
        Me.GroupBoxLocalisation.Controls.Add(Me.CboVille1)
        Me.GroupBoxLocalisation.Controls.Add(Me.Label3)
        Me.GroupBoxLocalisation.Controls.Add(Me.Label2)
        Me.GroupBoxLocalisation.Controls.Add(Me.txtCodePostalLieuObjet)
        Me.GroupBoxLocalisation.Controls.Add(Me.Label1)
        Me.GroupBoxLocalisation.Controls.Add(Me.CboDepartement1)
        Me.GroupBoxLocalisation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxLocalisation.Location = New System.Drawing.Point(792, 112)
        Me.GroupBoxLocalisation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxLocalisation.Name = "GroupBoxLocalisation"
        Me.GroupBoxLocalisation.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxLocalisation.Size = New System.Drawing.Size(403, 222)
        Me.GroupBoxLocalisation.TabIndex = 372
        Me.GroupBoxLocalisation.TabStop = False
        Me.GroupBoxLocalisation.Text = "Lieu où se trouve le matériel"
        '
        'lblPays
        '
        Me.lblPays.AutoSize = True
        Me.lblPays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPays.Location = New System.Drawing.Point(71, 31)
        Me.lblPays.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPays.Name = "lblPays"
        Me.lblPays.Size = New System.Drawing.Size(39, 17)
        Me.lblPays.TabIndex = 377
        Me.lblPays.Text = "Pays"
        '
        'txtVille
        '
        Me.txtVille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVille.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.txtVille.Location = New System.Drawing.Point(117, 165)
        Me.txtVille.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtVille.MaxLength = 70
        Me.txtVille.Multiline = True
        Me.txtVille.Name = "txtVille"
        Me.txtVille.Size = New System.Drawing.Size(253, 48)
        Me.txtVille.TabIndex = 4
        Me.txtVille.Text = "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(76, 135)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 17)
        Me.Label3.TabIndex = 374
        Me.Label3.Text = "Ville"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 101)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 17)
        Me.Label2.TabIndex = 373
        Me.Label2.Text = "Code Postal"
        '
        'txtCodePostalLieuObjet
        '
        Me.txtCodePostalLieuObjet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodePostalLieuObjet.Location = New System.Drawing.Point(117, 97)
        Me.txtCodePostalLieuObjet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCodePostalLieuObjet.MaxLength = 7
        Me.txtCodePostalLieuObjet.Name = "txtCodePostalLieuObjet"
        Me.txtCodePostalLieuObjet.Size = New System.Drawing.Size(119, 23)
        Me.txtCodePostalLieuObjet.TabIndex = 2
        '
        'txtPseudo
        '
        Me.txtPseudo.Location = New System.Drawing.Point(615, 60)
        Me.txtPseudo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPseudo.MaxLength = 90
        Me.txtPseudo.Name = "txtPseudo"
        Me.txtPseudo.Size = New System.Drawing.Size(167, 22)
        Me.txtPseudo.TabIndex = 2
        '
        'txtPrixAnnonce
        '
        Me.txtPrixAnnonce.Location = New System.Drawing.Point(960, 575)
        Me.txtPrixAnnonce.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrixAnnonce.MaxLength = 10
        Me.txtPrixAnnonce.Name = "txtPrixAnnonce"
        Me.txtPrixAnnonce.Size = New System.Drawing.Size(103, 22)
        Me.txtPrixAnnonce.TabIndex = 4
        '
        'lblPrix
        '
        Me.lblPrix.AutoSize = True
        Me.lblPrix.Location = New System.Drawing.Point(805, 578)
        Me.lblPrix.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrix.Name = "lblPrix"
        Me.lblPrix.Size = New System.Drawing.Size(146, 17)
        Me.lblPrix.TabIndex = 381
        Me.lblPrix.Text = "Prix à mettre en avant"
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Location = New System.Drawing.Point(20, 36)
        Me.lblCat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(69, 17)
        Me.lblCat.TabIndex = 382
        Me.lblCat.Text = "Catégorie"
        '
        'lblSousCat
        '
        Me.lblSousCat.AutoSize = True
        Me.lblSousCat.Location = New System.Drawing.Point(17, 65)
        Me.lblSousCat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSousCat.Name = "lblSousCat"
        Me.lblSousCat.Size = New System.Drawing.Size(105, 17)
        Me.lblSousCat.TabIndex = 383
        Me.lblSousCat.Text = "Sous Catégorie"
        '
        'GroupBoxDetails
        '
        Me.GroupBoxDetails.Controls.Add(Me.lblCat)
        Me.GroupBoxDetails.Controls.Add(Me.ElementHost1)
        Me.GroupBoxDetails.Controls.Add(Me.ElementHost2)
        Me.GroupBoxDetails.Controls.Add(Me.lblSousCat)
        Me.GroupBoxDetails.Location = New System.Drawing.Point(792, 4)
        Me.GroupBoxDetails.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxDetails.Name = "GroupBoxDetails"
        Me.GroupBoxDetails.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxDetails.Size = New System.Drawing.Size(404, 101)
        Me.GroupBoxDetails.TabIndex = 386
        Me.GroupBoxDetails.TabStop = False
        Me.GroupBoxDetails.Text = "Publication"
        '
        'lblTitreAnnonce
        '
        Me.lblTitreAnnonce.AutoSize = True
        Me.lblTitreAnnonce.Location = New System.Drawing.Point(44, 63)
        Me.lblTitreAnnonce.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitreAnnonce.Name = "lblTitreAnnonce"
        Me.lblTitreAnnonce.Size = New System.Drawing.Size(96, 17)
        Me.lblTitreAnnonce.TabIndex = 387
        Me.lblTitreAnnonce.Text = "Titre annonce"
        '
        'txtTitreAnnonce
        '
        Me.txtTitreAnnonce.Location = New System.Drawing.Point(152, 60)
        Me.txtTitreAnnonce.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTitreAnnonce.MaxLength = 300
        Me.txtTitreAnnonce.Name = "txtTitreAnnonce"
        Me.txtTitreAnnonce.Size = New System.Drawing.Size(336, 22)
        Me.txtTitreAnnonce.TabIndex = 1
        '
        'LienAnnonce
        '
        Me.LienAnnonce.AutoSize = True
        Me.LienAnnonce.Location = New System.Drawing.Point(568, 21)
        Me.LienAnnonce.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LienAnnonce.Name = "LienAnnonce"
        Me.LienAnnonce.Size = New System.Drawing.Size(128, 17)
        Me.LienAnnonce.TabIndex = 3
        Me.LienAnnonce.TabStop = True
        Me.LienAnnonce.Text = "Voir votre annonce"
        '
        'lblvpro2
        '
        Me.lblvpro2.AutoSize = True
        Me.lblvpro2.ForeColor = System.Drawing.Color.Red
        Me.lblvpro2.Location = New System.Drawing.Point(47, 2)
        Me.lblvpro2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblvpro2.Name = "lblvpro2"
        Me.lblvpro2.Size = New System.Drawing.Size(166, 17)
        Me.lblvpro2.TabIndex = 390
        Me.lblvpro2.Text = "* version pro uniquement"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(47, 102)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 17)
        Me.Label4.TabIndex = 391
        Me.Label4.Text = "Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 28)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Basse saison"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Mois_HS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Mois_BS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Mois_MS)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Semaine_HS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Semaine_BS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Semaine_MS)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Heure_HS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Jour_HS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Weekend_HS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Heure_MS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Jour_BS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Weekend_BS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Weekend_MS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Jour_MS)
        Me.GroupBox1.Controls.Add(Me.txtPrix_Heure_BS)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(791, 350)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(404, 212)
        Me.GroupBox1.TabIndex = 394
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Prix à afficher dans l'annonce"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(17, 180)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 17)
        Me.Label13.TabIndex = 415
        Me.Label13.Text = "Mois"
        '
        'txtPrix_Mois_HS
        '
        Me.txtPrix_Mois_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_HS.Location = New System.Drawing.Point(308, 176)
        Me.txtPrix_Mois_HS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Mois_HS.MaxLength = 10
        Me.txtPrix_Mois_HS.Name = "txtPrix_Mois_HS"
        Me.txtPrix_Mois_HS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Mois_HS.TabIndex = 15
        '
        'txtPrix_Mois_BS
        '
        Me.txtPrix_Mois_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_BS.Location = New System.Drawing.Point(84, 176)
        Me.txtPrix_Mois_BS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Mois_BS.MaxLength = 10
        Me.txtPrix_Mois_BS.Name = "txtPrix_Mois_BS"
        Me.txtPrix_Mois_BS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Mois_BS.TabIndex = 5
        '
        'txtPrix_Mois_MS
        '
        Me.txtPrix_Mois_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_MS.Location = New System.Drawing.Point(196, 177)
        Me.txtPrix_Mois_MS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Mois_MS.MaxLength = 10
        Me.txtPrix_Mois_MS.Name = "txtPrix_Mois_MS"
        Me.txtPrix_Mois_MS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Mois_MS.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 148)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 17)
        Me.Label12.TabIndex = 411
        Me.Label12.Text = "Semaine"
        '
        'txtPrix_Semaine_HS
        '
        Me.txtPrix_Semaine_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_HS.Location = New System.Drawing.Point(308, 144)
        Me.txtPrix_Semaine_HS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Semaine_HS.MaxLength = 10
        Me.txtPrix_Semaine_HS.Name = "txtPrix_Semaine_HS"
        Me.txtPrix_Semaine_HS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Semaine_HS.TabIndex = 14
        '
        'txtPrix_Semaine_BS
        '
        Me.txtPrix_Semaine_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_BS.Location = New System.Drawing.Point(84, 144)
        Me.txtPrix_Semaine_BS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Semaine_BS.MaxLength = 10
        Me.txtPrix_Semaine_BS.Name = "txtPrix_Semaine_BS"
        Me.txtPrix_Semaine_BS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Semaine_BS.TabIndex = 4
        '
        'txtPrix_Semaine_MS
        '
        Me.txtPrix_Semaine_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_MS.Location = New System.Drawing.Point(196, 145)
        Me.txtPrix_Semaine_MS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Semaine_MS.MaxLength = 10
        Me.txtPrix_Semaine_MS.Name = "txtPrix_Semaine_MS"
        Me.txtPrix_Semaine_MS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Semaine_MS.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 117)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 17)
        Me.Label11.TabIndex = 407
        Me.Label11.Text = "Weekend"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(17, 84)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 17)
        Me.Label10.TabIndex = 406
        Me.Label10.Text = "Jour"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 52)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 17)
        Me.Label9.TabIndex = 405
        Me.Label9.Text = "Heure"
        '
        'txtPrix_Heure_HS
        '
        Me.txtPrix_Heure_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_HS.Location = New System.Drawing.Point(308, 48)
        Me.txtPrix_Heure_HS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Heure_HS.MaxLength = 10
        Me.txtPrix_Heure_HS.Name = "txtPrix_Heure_HS"
        Me.txtPrix_Heure_HS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Heure_HS.TabIndex = 11
        '
        'txtPrix_Jour_HS
        '
        Me.txtPrix_Jour_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_HS.Location = New System.Drawing.Point(308, 80)
        Me.txtPrix_Jour_HS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Jour_HS.MaxLength = 10
        Me.txtPrix_Jour_HS.Name = "txtPrix_Jour_HS"
        Me.txtPrix_Jour_HS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Jour_HS.TabIndex = 12
        '
        'txtPrix_Weekend_HS
        '
        Me.txtPrix_Weekend_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_HS.Location = New System.Drawing.Point(308, 112)
        Me.txtPrix_Weekend_HS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Weekend_HS.MaxLength = 10
        Me.txtPrix_Weekend_HS.Name = "txtPrix_Weekend_HS"
        Me.txtPrix_Weekend_HS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Weekend_HS.TabIndex = 13
        '
        'txtPrix_Heure_MS
        '
        Me.txtPrix_Heure_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_MS.Location = New System.Drawing.Point(196, 48)
        Me.txtPrix_Heure_MS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Heure_MS.MaxLength = 10
        Me.txtPrix_Heure_MS.Name = "txtPrix_Heure_MS"
        Me.txtPrix_Heure_MS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Heure_MS.TabIndex = 6
        '
        'txtPrix_Jour_BS
        '
        Me.txtPrix_Jour_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_BS.Location = New System.Drawing.Point(84, 80)
        Me.txtPrix_Jour_BS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Jour_BS.MaxLength = 10
        Me.txtPrix_Jour_BS.Name = "txtPrix_Jour_BS"
        Me.txtPrix_Jour_BS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Jour_BS.TabIndex = 2
        '
        'txtPrix_Weekend_BS
        '
        Me.txtPrix_Weekend_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_BS.Location = New System.Drawing.Point(84, 112)
        Me.txtPrix_Weekend_BS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Weekend_BS.MaxLength = 10
        Me.txtPrix_Weekend_BS.Name = "txtPrix_Weekend_BS"
        Me.txtPrix_Weekend_BS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Weekend_BS.TabIndex = 3
        '
        'txtPrix_Weekend_MS
        '
        Me.txtPrix_Weekend_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_MS.Location = New System.Drawing.Point(196, 113)
        Me.txtPrix_Weekend_MS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Weekend_MS.MaxLength = 10
        Me.txtPrix_Weekend_MS.Name = "txtPrix_Weekend_MS"
        Me.txtPrix_Weekend_MS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Weekend_MS.TabIndex = 8
        '
        'txtPrix_Jour_MS
        '
        Me.txtPrix_Jour_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_MS.Location = New System.Drawing.Point(196, 80)
        Me.txtPrix_Jour_MS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Jour_MS.MaxLength = 10
        Me.txtPrix_Jour_MS.Name = "txtPrix_Jour_MS"
        Me.txtPrix_Jour_MS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Jour_MS.TabIndex = 7
        '
        'txtPrix_Heure_BS
        '
        Me.txtPrix_Heure_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_BS.Location = New System.Drawing.Point(84, 48)
        Me.txtPrix_Heure_BS.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrix_Heure_BS.MaxLength = 10
        Me.txtPrix_Heure_BS.Name = "txtPrix_Heure_BS"
        Me.txtPrix_Heure_BS.Size = New System.Drawing.Size(87, 23)
        Me.txtPrix_Heure_BS.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(195, 28)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 17)
        Me.Label7.TabIndex = 395
        Me.Label7.Text = "Moy. saison"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(304, 28)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 17)
        Me.Label6.TabIndex = 394
        Me.Label6.Text = "Haute saison"
        '
        'ElementHost1
        '
        Me.ElementHost1.Location = New System.Drawing.Point(131, 23)
        Me.ElementHost1.Margin = New System.Windows.Forms.Padding(4)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(265, 28)
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.CboCategorieAnnonceWpf1
        '
        'ElementHost2
        '
        Me.ElementHost2.Location = New System.Drawing.Point(131, 59)
        Me.ElementHost2.Margin = New System.Windows.Forms.Padding(4)
        Me.ElementHost2.Name = "ElementHost2"
        Me.ElementHost2.Size = New System.Drawing.Size(265, 28)
        Me.ElementHost2.TabIndex = 1
        Me.ElementHost2.Text = "ElementHost2"
        Me.ElementHost2.Child = Me.CboSousCategorieAnnonceWpf1
        '
        'CboPays1
        '
        Me.CboPays1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPays1.Location = New System.Drawing.Point(117, 26)
        Me.CboPays1.Margin = New System.Windows.Forms.Padding(5)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(255, 28)
        Me.CboPays1.TabIndex = 0
        '
        'CboVille1
        '
        Me.CboVille1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVille1.Location = New System.Drawing.Point(117, 129)
        Me.CboVille1.Margin = New System.Windows.Forms.Padding(5)
        Me.CboVille1.Name = "CboVille1"
        Me.CboVille1.ShowElementAucun = True
        Me.CboVille1.Size = New System.Drawing.Size(255, 28)
        Me.CboVille1.TabIndex = 3
        '
        'CboDepartement1
        '
        Me.CboDepartement1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartement1.Location = New System.Drawing.Point(117, 62)
        Me.CboDepartement1.Margin = New System.Windows.Forms.Padding(5)
        Me.CboDepartement1.Name = "CboDepartement1"
        Me.CboDepartement1.ShowElementAucun = True
        Me.CboDepartement1.Size = New System.Drawing.Size(255, 28)
        Me.CboDepartement1.TabIndex = 1
        '
        'CtrlWYSiWYG1
        '
        Me.CtrlWYSiWYG1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CtrlWYSiWYG1.CurrentRichTextBoxContent = Nothing
        Me.CtrlWYSiWYG1.Location = New System.Drawing.Point(48, 128)
        Me.CtrlWYSiWYG1.Margin = New System.Windows.Forms.Padding(5)
        Me.CtrlWYSiWYG1.Name = "CtrlWYSiWYG1"
        Me.CtrlWYSiWYG1.Size = New System.Drawing.Size(733, 483)
        Me.CtrlWYSiWYG1.TabIndex = 1
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie1.AutoSize = True
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(1071, 579)
        Me.CtrlLabelUniteMonnaie1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(16, 17)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 395
        '
        'CtrlMaterielTPTab4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CtrlLabelUniteMonnaie1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblvpro2)
        Me.Controls.Add(Me.LienAnnonce)
        Me.Controls.Add(Me.txtTitreAnnonce)
        Me.Controls.Add(Me.txtPrixAnnonce)
        Me.Controls.Add(Me.txtPseudo)
        Me.Controls.Add(Me.lblPrix)
        Me.Controls.Add(Me.lblTitreAnnonce)
        Me.Controls.Add(Me.GroupBoxDetails)
        Me.Controls.Add(Me.GroupBoxLocalisation)
        Me.Controls.Add(Me.lblPseudo)
        Me.Controls.Add(Me.CtrlWYSiWYG1)
        Me.Controls.Add(Me.ChkPublierInternet)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlMaterielTPTab4"
        Me.Size = New System.Drawing.Size(1200, 615)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxLocalisation.ResumeLayout(False)
        Me.GroupBoxLocalisation.PerformLayout()
        Me.GroupBoxDetails.ResumeLayout(False)
        Me.GroupBoxDetails.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkPublierInternet As System.Windows.Forms.CheckBox
    Friend WithEvents lblPseudo As System.Windows.Forms.Label
    Friend WithEvents CtrlWYSiWYG1 As CtrlWYSiWYG
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBoxLocalisation As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodePostalLieuObjet As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboDepartement1 As CboDepartement
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboVille1 As CboVille
    Friend WithEvents CboPays1 As CboPays
    Friend WithEvents lblPays As System.Windows.Forms.Label
    Friend WithEvents txtVille As System.Windows.Forms.TextBox
    Friend WithEvents txtPseudo As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPrix As System.Windows.Forms.Label
    Friend WithEvents txtPrixAnnonce As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend CboCategorieAnnonceWpf1 As CboCategorieAnnonceWpf
    Friend WithEvents ElementHost2 As System.Windows.Forms.Integration.ElementHost
    Friend CboSousCategorieAnnonceWpf1 As CboSousCategorieAnnonceWpf
    Friend WithEvents lblSousCat As System.Windows.Forms.Label
    Friend WithEvents txtTitreAnnonce As System.Windows.Forms.TextBox
    Friend WithEvents lblTitreAnnonce As System.Windows.Forms.Label
    Friend WithEvents LienAnnonce As System.Windows.Forms.LinkLabel
    Friend WithEvents lblvpro2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPrix_Heure_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Jour_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Weekend_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Heure_MS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Jour_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Weekend_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Weekend_MS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Jour_MS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Heure_BS As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPrix_Mois_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Mois_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Mois_MS As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPrix_Semaine_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Semaine_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Semaine_MS As System.Windows.Forms.TextBox
    Friend WithEvents CtrlLabelUniteMonnaie1 As CtrlLabelUniteMonnaie

End Class
