<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPetiteAnnonceItem
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CtrlLabelUniteMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblvpro2 = New System.Windows.Forms.Label()
        Me.LienAnnonce = New System.Windows.Forms.LinkLabel()
        Me.txtTitreAnnonce = New System.Windows.Forms.TextBox()
        Me.txtPrixAnnonce = New System.Windows.Forms.TextBox()
        Me.txtPseudo = New System.Windows.Forms.TextBox()
        Me.lblPrix = New System.Windows.Forms.Label()
        Me.lblTitreAnnonce = New System.Windows.Forms.Label()
        Me.GroupBoxDetails = New System.Windows.Forms.GroupBox()
        Me.lblCat = New System.Windows.Forms.Label()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.CboCategorieAnnonceWpf1 = New galrarix.soltetia.UiLibForm.CboCategorieAnnonceWpf()
        Me.ElementHost2 = New System.Windows.Forms.Integration.ElementHost()
        Me.CboSousCategorieAnnonceWpf1 = New galrarix.soltetia.UiLibForm.CboSousCategorieAnnonceWpf()
        Me.lblSousCat = New System.Windows.Forms.Label()
        Me.GroupBoxLocalisation = New System.Windows.Forms.GroupBox()
        Me.CboPays1 = New galrarix.soltetia.UiLibForm.CboPays()
        Me.lblPays = New System.Windows.Forms.Label()
        Me.txtVille = New System.Windows.Forms.TextBox()
        Me.CboVille1 = New galrarix.soltetia.UiLibForm.CboVille()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodePostalLieuObjet = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboDepartement1 = New galrarix.soltetia.UiLibForm.CboDepartement()
        Me.lblPseudo = New System.Windows.Forms.Label()
        Me.CtrlWYSiWYG1 = New galrarix.soltetia.UiLibForm.CtrlWYSiWYG()
        Me.ChkPublierInternet = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxDetails.SuspendLayout()
        Me.GroupBoxLocalisation.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie1.AutoSize = True
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(788, 471)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(13, 14)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 410
        Me.CtrlLabelUniteMonnaie1.Visible = False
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
        Me.GroupBox1.Location = New System.Drawing.Point(578, 285)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 172)
        Me.GroupBox1.TabIndex = 409
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Prix à afficher dans l'annonce"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 415
        Me.Label13.Text = "Mois"
        '
        'txtPrix_Mois_HS
        '
        Me.txtPrix_Mois_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_HS.Location = New System.Drawing.Point(231, 143)
        Me.txtPrix_Mois_HS.MaxLength = 10
        Me.txtPrix_Mois_HS.Name = "txtPrix_Mois_HS"
        Me.txtPrix_Mois_HS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Mois_HS.TabIndex = 15
        '
        'txtPrix_Mois_BS
        '
        Me.txtPrix_Mois_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_BS.Location = New System.Drawing.Point(63, 143)
        Me.txtPrix_Mois_BS.MaxLength = 10
        Me.txtPrix_Mois_BS.Name = "txtPrix_Mois_BS"
        Me.txtPrix_Mois_BS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Mois_BS.TabIndex = 5
        '
        'txtPrix_Mois_MS
        '
        Me.txtPrix_Mois_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Mois_MS.Location = New System.Drawing.Point(147, 144)
        Me.txtPrix_Mois_MS.MaxLength = 10
        Me.txtPrix_Mois_MS.Name = "txtPrix_Mois_MS"
        Me.txtPrix_Mois_MS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Mois_MS.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 13)
        Me.Label12.TabIndex = 411
        Me.Label12.Text = "Semaine"
        '
        'txtPrix_Semaine_HS
        '
        Me.txtPrix_Semaine_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_HS.Location = New System.Drawing.Point(231, 117)
        Me.txtPrix_Semaine_HS.MaxLength = 10
        Me.txtPrix_Semaine_HS.Name = "txtPrix_Semaine_HS"
        Me.txtPrix_Semaine_HS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Semaine_HS.TabIndex = 14
        '
        'txtPrix_Semaine_BS
        '
        Me.txtPrix_Semaine_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_BS.Location = New System.Drawing.Point(63, 117)
        Me.txtPrix_Semaine_BS.MaxLength = 10
        Me.txtPrix_Semaine_BS.Name = "txtPrix_Semaine_BS"
        Me.txtPrix_Semaine_BS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Semaine_BS.TabIndex = 4
        '
        'txtPrix_Semaine_MS
        '
        Me.txtPrix_Semaine_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Semaine_MS.Location = New System.Drawing.Point(147, 118)
        Me.txtPrix_Semaine_MS.MaxLength = 10
        Me.txtPrix_Semaine_MS.Name = "txtPrix_Semaine_MS"
        Me.txtPrix_Semaine_MS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Semaine_MS.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 95)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 13)
        Me.Label11.TabIndex = 407
        Me.Label11.Text = "Weekend"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 406
        Me.Label10.Text = "Jour"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 405
        Me.Label9.Text = "Heure"
        '
        'txtPrix_Heure_HS
        '
        Me.txtPrix_Heure_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_HS.Location = New System.Drawing.Point(231, 39)
        Me.txtPrix_Heure_HS.MaxLength = 10
        Me.txtPrix_Heure_HS.Name = "txtPrix_Heure_HS"
        Me.txtPrix_Heure_HS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Heure_HS.TabIndex = 11
        '
        'txtPrix_Jour_HS
        '
        Me.txtPrix_Jour_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_HS.Location = New System.Drawing.Point(231, 65)
        Me.txtPrix_Jour_HS.MaxLength = 10
        Me.txtPrix_Jour_HS.Name = "txtPrix_Jour_HS"
        Me.txtPrix_Jour_HS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Jour_HS.TabIndex = 12
        '
        'txtPrix_Weekend_HS
        '
        Me.txtPrix_Weekend_HS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_HS.Location = New System.Drawing.Point(231, 91)
        Me.txtPrix_Weekend_HS.MaxLength = 10
        Me.txtPrix_Weekend_HS.Name = "txtPrix_Weekend_HS"
        Me.txtPrix_Weekend_HS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Weekend_HS.TabIndex = 13
        '
        'txtPrix_Heure_MS
        '
        Me.txtPrix_Heure_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_MS.Location = New System.Drawing.Point(147, 39)
        Me.txtPrix_Heure_MS.MaxLength = 10
        Me.txtPrix_Heure_MS.Name = "txtPrix_Heure_MS"
        Me.txtPrix_Heure_MS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Heure_MS.TabIndex = 6
        '
        'txtPrix_Jour_BS
        '
        Me.txtPrix_Jour_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_BS.Location = New System.Drawing.Point(63, 65)
        Me.txtPrix_Jour_BS.MaxLength = 10
        Me.txtPrix_Jour_BS.Name = "txtPrix_Jour_BS"
        Me.txtPrix_Jour_BS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Jour_BS.TabIndex = 2
        '
        'txtPrix_Weekend_BS
        '
        Me.txtPrix_Weekend_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_BS.Location = New System.Drawing.Point(63, 91)
        Me.txtPrix_Weekend_BS.MaxLength = 10
        Me.txtPrix_Weekend_BS.Name = "txtPrix_Weekend_BS"
        Me.txtPrix_Weekend_BS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Weekend_BS.TabIndex = 3
        '
        'txtPrix_Weekend_MS
        '
        Me.txtPrix_Weekend_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Weekend_MS.Location = New System.Drawing.Point(147, 92)
        Me.txtPrix_Weekend_MS.MaxLength = 10
        Me.txtPrix_Weekend_MS.Name = "txtPrix_Weekend_MS"
        Me.txtPrix_Weekend_MS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Weekend_MS.TabIndex = 8
        '
        'txtPrix_Jour_MS
        '
        Me.txtPrix_Jour_MS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Jour_MS.Location = New System.Drawing.Point(147, 65)
        Me.txtPrix_Jour_MS.MaxLength = 10
        Me.txtPrix_Jour_MS.Name = "txtPrix_Jour_MS"
        Me.txtPrix_Jour_MS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Jour_MS.TabIndex = 7
        '
        'txtPrix_Heure_BS
        '
        Me.txtPrix_Heure_BS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrix_Heure_BS.Location = New System.Drawing.Point(63, 39)
        Me.txtPrix_Heure_BS.MaxLength = 10
        Me.txtPrix_Heure_BS.Name = "txtPrix_Heure_BS"
        Me.txtPrix_Heure_BS.Size = New System.Drawing.Size(66, 20)
        Me.txtPrix_Heure_BS.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(146, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 395
        Me.Label7.Text = "Moy. saison"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(228, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 394
        Me.Label6.Text = "Haute saison"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(60, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Basse saison"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 408
        Me.Label4.Text = "Description"
        '
        'lblvpro2
        '
        Me.lblvpro2.AutoSize = True
        Me.lblvpro2.ForeColor = System.Drawing.Color.Red
        Me.lblvpro2.Location = New System.Drawing.Point(20, 3)
        Me.lblvpro2.Name = "lblvpro2"
        Me.lblvpro2.Size = New System.Drawing.Size(124, 13)
        Me.lblvpro2.TabIndex = 407
        Me.lblvpro2.Text = "* version pro uniquement"
        '
        'LienAnnonce
        '
        Me.LienAnnonce.AutoSize = True
        Me.LienAnnonce.Location = New System.Drawing.Point(411, 18)
        Me.LienAnnonce.Name = "LienAnnonce"
        Me.LienAnnonce.Size = New System.Drawing.Size(97, 13)
        Me.LienAnnonce.TabIndex = 400
        Me.LienAnnonce.TabStop = True
        Me.LienAnnonce.Text = "Voir votre annonce"
        '
        'txtTitreAnnonce
        '
        Me.txtTitreAnnonce.Location = New System.Drawing.Point(99, 50)
        Me.txtTitreAnnonce.MaxLength = 300
        Me.txtTitreAnnonce.Name = "txtTitreAnnonce"
        Me.txtTitreAnnonce.Size = New System.Drawing.Size(253, 20)
        Me.txtTitreAnnonce.TabIndex = 397
        '
        'txtPrixAnnonce
        '
        Me.txtPrixAnnonce.Location = New System.Drawing.Point(705, 468)
        Me.txtPrixAnnonce.MaxLength = 10
        Me.txtPrixAnnonce.Name = "txtPrixAnnonce"
        Me.txtPrixAnnonce.Size = New System.Drawing.Size(78, 20)
        Me.txtPrixAnnonce.TabIndex = 401
        '
        'txtPseudo
        '
        Me.txtPseudo.Location = New System.Drawing.Point(446, 50)
        Me.txtPseudo.MaxLength = 90
        Me.txtPseudo.Name = "txtPseudo"
        Me.txtPseudo.Size = New System.Drawing.Size(126, 20)
        Me.txtPseudo.TabIndex = 399
        '
        'lblPrix
        '
        Me.lblPrix.AutoSize = True
        Me.lblPrix.Location = New System.Drawing.Point(589, 471)
        Me.lblPrix.Name = "lblPrix"
        Me.lblPrix.Size = New System.Drawing.Size(110, 13)
        Me.lblPrix.TabIndex = 404
        Me.lblPrix.Text = "Prix à mettre en avant"
        '
        'lblTitreAnnonce
        '
        Me.lblTitreAnnonce.AutoSize = True
        Me.lblTitreAnnonce.Location = New System.Drawing.Point(18, 52)
        Me.lblTitreAnnonce.Name = "lblTitreAnnonce"
        Me.lblTitreAnnonce.Size = New System.Drawing.Size(73, 13)
        Me.lblTitreAnnonce.TabIndex = 406
        Me.lblTitreAnnonce.Text = "Titre annonce"
        '
        'GroupBoxDetails
        '
        Me.GroupBoxDetails.Controls.Add(Me.lblCat)
        Me.GroupBoxDetails.Controls.Add(Me.ElementHost1)
        Me.GroupBoxDetails.Controls.Add(Me.ElementHost2)
        Me.GroupBoxDetails.Controls.Add(Me.lblSousCat)
        Me.GroupBoxDetails.Location = New System.Drawing.Point(579, 4)
        Me.GroupBoxDetails.Name = "GroupBoxDetails"
        Me.GroupBoxDetails.Size = New System.Drawing.Size(303, 82)
        Me.GroupBoxDetails.TabIndex = 405
        Me.GroupBoxDetails.TabStop = False
        Me.GroupBoxDetails.Text = "Publication"
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Location = New System.Drawing.Point(15, 29)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(52, 13)
        Me.lblCat.TabIndex = 382
        Me.lblCat.Text = "Catégorie"
        '
        'ElementHost1
        '
        Me.ElementHost1.Location = New System.Drawing.Point(98, 19)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(199, 23)
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.CboCategorieAnnonceWpf1
        '
        'ElementHost2
        '
        Me.ElementHost2.Location = New System.Drawing.Point(98, 48)
        Me.ElementHost2.Name = "ElementHost2"
        Me.ElementHost2.Size = New System.Drawing.Size(199, 23)
        Me.ElementHost2.TabIndex = 1
        Me.ElementHost2.Text = "ElementHost2"
        Me.ElementHost2.Child = Me.CboSousCategorieAnnonceWpf1
        '
        'lblSousCat
        '
        Me.lblSousCat.AutoSize = True
        Me.lblSousCat.Location = New System.Drawing.Point(13, 53)
        Me.lblSousCat.Name = "lblSousCat"
        Me.lblSousCat.Size = New System.Drawing.Size(79, 13)
        Me.lblSousCat.TabIndex = 383
        Me.lblSousCat.Text = "Sous Catégorie"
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
        Me.GroupBoxLocalisation.Location = New System.Drawing.Point(579, 92)
        Me.GroupBoxLocalisation.Name = "GroupBoxLocalisation"
        Me.GroupBoxLocalisation.Size = New System.Drawing.Size(302, 180)
        Me.GroupBoxLocalisation.TabIndex = 403
        Me.GroupBoxLocalisation.TabStop = False
        Me.GroupBoxLocalisation.Text = "Lieu où se trouve le matériel"
        '
        'CboPays1
        '
        Me.CboPays1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPays1.Location = New System.Drawing.Point(88, 21)
        Me.CboPays1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(191, 23)
        Me.CboPays1.TabIndex = 0
        '
        'lblPays
        '
        Me.lblPays.AutoSize = True
        Me.lblPays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPays.Location = New System.Drawing.Point(53, 25)
        Me.lblPays.Name = "lblPays"
        Me.lblPays.Size = New System.Drawing.Size(30, 13)
        Me.lblPays.TabIndex = 377
        Me.lblPays.Text = "Pays"
        '
        'txtVille
        '
        Me.txtVille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVille.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.txtVille.Location = New System.Drawing.Point(88, 134)
        Me.txtVille.MaxLength = 70
        Me.txtVille.Multiline = True
        Me.txtVille.Name = "txtVille"
        Me.txtVille.Size = New System.Drawing.Size(191, 40)
        Me.txtVille.TabIndex = 4
        Me.txtVille.Text = "Renseignez ici votre ville si elle n'est pas dans la liste ou si Hors France..."
        '
        'CboVille1
        '
        Me.CboVille1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVille1.Location = New System.Drawing.Point(88, 105)
        Me.CboVille1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboVille1.Name = "CboVille1"
        Me.CboVille1.ShowElementAucun = True
        Me.CboVille1.Size = New System.Drawing.Size(191, 23)
        Me.CboVille1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(57, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 374
        Me.Label3.Text = "Ville"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 373
        Me.Label2.Text = "Code Postal"
        '
        'txtCodePostalLieuObjet
        '
        Me.txtCodePostalLieuObjet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodePostalLieuObjet.Location = New System.Drawing.Point(88, 79)
        Me.txtCodePostalLieuObjet.MaxLength = 7
        Me.txtCodePostalLieuObjet.Name = "txtCodePostalLieuObjet"
        Me.txtCodePostalLieuObjet.Size = New System.Drawing.Size(90, 20)
        Me.txtCodePostalLieuObjet.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 371
        Me.Label1.Text = "Département"
        '
        'CboDepartement1
        '
        Me.CboDepartement1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartement1.Location = New System.Drawing.Point(88, 50)
        Me.CboDepartement1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboDepartement1.Name = "CboDepartement1"
        Me.CboDepartement1.ShowElementAucun = True
        Me.CboDepartement1.Size = New System.Drawing.Size(191, 23)
        Me.CboDepartement1.TabIndex = 1
        '
        'lblPseudo
        '
        Me.lblPseudo.AutoSize = True
        Me.lblPseudo.Location = New System.Drawing.Point(369, 53)
        Me.lblPseudo.Name = "lblPseudo"
        Me.lblPseudo.Size = New System.Drawing.Size(71, 13)
        Me.lblPseudo.TabIndex = 402
        Me.lblPseudo.Text = "Votre Pseudo"
        '
        'CtrlWYSiWYG1
        '
        Me.CtrlWYSiWYG1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CtrlWYSiWYG1.CurrentRichTextBoxContent = Nothing
        Me.CtrlWYSiWYG1.Location = New System.Drawing.Point(21, 105)
        Me.CtrlWYSiWYG1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlWYSiWYG1.Name = "CtrlWYSiWYG1"
        Me.CtrlWYSiWYG1.Size = New System.Drawing.Size(551, 393)
        Me.CtrlWYSiWYG1.TabIndex = 398
        '
        'ChkPublierInternet
        '
        Me.ChkPublierInternet.AutoSize = True
        Me.ChkPublierInternet.Location = New System.Drawing.Point(21, 20)
        Me.ChkPublierInternet.Name = "ChkPublierInternet"
        Me.ChkPublierInternet.Size = New System.Drawing.Size(331, 17)
        Me.ChkPublierInternet.TabIndex = 396
        Me.ChkPublierInternet.Text = "Publier une annonce du matériel sur le site internet LocaPlanning"
        Me.ChkPublierInternet.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlPetiteAnnonceItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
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
        Me.Name = "CtrlPetiteAnnonceItem"
        Me.Size = New System.Drawing.Size(900, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxDetails.ResumeLayout(False)
        Me.GroupBoxDetails.PerformLayout()
        Me.GroupBoxLocalisation.ResumeLayout(False)
        Me.GroupBoxLocalisation.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtrlLabelUniteMonnaie1 As CtrlLabelUniteMonnaie
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPrix_Mois_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Mois_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Mois_MS As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPrix_Semaine_HS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Semaine_BS As System.Windows.Forms.TextBox
    Friend WithEvents txtPrix_Semaine_MS As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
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
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblvpro2 As System.Windows.Forms.Label
    Friend WithEvents LienAnnonce As System.Windows.Forms.LinkLabel
    Friend WithEvents txtTitreAnnonce As System.Windows.Forms.TextBox
    Friend WithEvents txtPrixAnnonce As System.Windows.Forms.TextBox
    Friend WithEvents txtPseudo As System.Windows.Forms.TextBox
    Friend WithEvents lblPrix As System.Windows.Forms.Label
    Friend WithEvents lblTitreAnnonce As System.Windows.Forms.Label
    Friend WithEvents GroupBoxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend CboCategorieAnnonceWpf1 As CboCategorieAnnonceWpf
    Friend WithEvents ElementHost2 As System.Windows.Forms.Integration.ElementHost
    Friend CboSousCategorieAnnonceWpf1 As CboSousCategorieAnnonceWpf
    Friend WithEvents lblSousCat As System.Windows.Forms.Label
    Friend WithEvents GroupBoxLocalisation As System.Windows.Forms.GroupBox
    Friend WithEvents CboPays1 As galrarix.soltetia.UiLibForm.CboPays
    Friend WithEvents lblPays As System.Windows.Forms.Label
    Friend WithEvents txtVille As System.Windows.Forms.TextBox
    Friend WithEvents CboVille1 As galrarix.soltetia.UiLibForm.CboVille
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodePostalLieuObjet As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboDepartement1 As galrarix.soltetia.UiLibForm.CboDepartement
    Friend WithEvents lblPseudo As System.Windows.Forms.Label
    Friend WithEvents CtrlWYSiWYG1 As CtrlWYSiWYG
    Friend WithEvents ChkPublierInternet As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ErrorProvider1 As ErrorProvider
End Class
