<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTPTab2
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCapacite = New System.Windows.Forms.TextBox()
        Me.txtRayonBraquage = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRayonAction = New System.Windows.Forms.TextBox()
        Me.txtSortieTelescopique = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtTirantEau = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtSurface = New System.Windows.Forms.TextBox()
        Me.txtTaille = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtFinition = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSuspension = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtStructure = New System.Windows.Forms.TextBox()
        Me.txtFrein = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtTransmission = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtRayonFouille = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtBennage = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAge = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAttelage = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCapaciteBenne = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtChassis = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCouleur = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtContenance = New System.Windows.Forms.TextBox()
        Me.txtCoffre = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtDentCouteaux = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDeport = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDiametre = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDimension = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDimensionBenne = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDimensionCabine = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtDimensionChenille = New System.Windows.Forms.TextBox()
        Me.txtDiametreTravail = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtDimensionPlateau = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtEmpattement = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtEnvergure = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtEssieu = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtFourche = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtGardeSol = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInclinaison = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHauteurTravail = New System.Windows.Forms.TextBox()
        Me.txtHauteurLevage = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtHauteurDeversement = New System.Windows.Forms.TextBox()
        Me.txtHaut = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtMatiere = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtLargeurTravail = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtLarg = New System.Windows.Forms.TextBox()
        Me.txtLong = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtNacelle = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtPalier = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtPoids = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtPorte = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtPosition = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtProfondeurCoupe = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtProfondeurFouille = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtPrecision = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtProfondeur = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtVolume = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 351)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(0, 13)
        Me.Label12.TabIndex = 701
        '
        'txtCapacite
        '
        Me.txtCapacite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapacite.Location = New System.Drawing.Point(127, 85)
        Me.txtCapacite.MaxLength = 50
        Me.txtCapacite.Name = "txtCapacite"
        Me.txtCapacite.Size = New System.Drawing.Size(180, 20)
        Me.txtCapacite.TabIndex = 3
        '
        'txtRayonBraquage
        '
        Me.txtRayonBraquage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRayonBraquage.Location = New System.Drawing.Point(712, 163)
        Me.txtRayonBraquage.MaxLength = 50
        Me.txtRayonBraquage.Name = "txtRayonBraquage"
        Me.txtRayonBraquage.Size = New System.Drawing.Size(180, 20)
        Me.txtRayonBraquage.TabIndex = 44
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(620, 166)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(86, 13)
        Me.Label27.TabIndex = 1263
        Me.Label27.Text = "Rayon braquage"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(628, 141)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 13)
        Me.Label19.TabIndex = 1279
        Me.Label19.Text = "Rayon d'action"
        '
        'txtRayonAction
        '
        Me.txtRayonAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRayonAction.Location = New System.Drawing.Point(712, 138)
        Me.txtRayonAction.MaxLength = 50
        Me.txtRayonAction.Name = "txtRayonAction"
        Me.txtRayonAction.Size = New System.Drawing.Size(180, 20)
        Me.txtRayonAction.TabIndex = 43
        '
        'txtSortieTelescopique
        '
        Me.txtSortieTelescopique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSortieTelescopique.Location = New System.Drawing.Point(712, 216)
        Me.txtSortieTelescopique.MaxLength = 50
        Me.txtSortieTelescopique.Name = "txtSortieTelescopique"
        Me.txtSortieTelescopique.Size = New System.Drawing.Size(180, 20)
        Me.txtSortieTelescopique.TabIndex = 46
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(609, 219)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(97, 13)
        Me.Label23.TabIndex = 1269
        Me.Label23.Text = "Sortie téléscopique"
        '
        'txtTirantEau
        '
        Me.txtTirantEau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTirantEau.Location = New System.Drawing.Point(712, 346)
        Me.txtTirantEau.MaxLength = 50
        Me.txtTirantEau.Name = "txtTirantEau"
        Me.txtTirantEau.Size = New System.Drawing.Size(180, 20)
        Me.txtTirantEau.TabIndex = 51
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(643, 349)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 1259
        Me.Label11.Text = "Tirant d'eau"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(72, 89)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(49, 13)
        Me.Label52.TabIndex = 1249
        Me.Label52.Text = "Capacité"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(662, 271)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(44, 13)
        Me.Label31.TabIndex = 1246
        Me.Label31.Text = "Surface"
        '
        'txtSurface
        '
        Me.txtSurface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSurface.Location = New System.Drawing.Point(712, 268)
        Me.txtSurface.MaxLength = 50
        Me.txtSurface.Name = "txtSurface"
        Me.txtSurface.Size = New System.Drawing.Size(180, 20)
        Me.txtSurface.TabIndex = 48
        '
        'txtTaille
        '
        Me.txtTaille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTaille.Location = New System.Drawing.Point(712, 322)
        Me.txtTaille.MaxLength = 50
        Me.txtTaille.Name = "txtTaille"
        Me.txtTaille.Size = New System.Drawing.Size(180, 20)
        Me.txtTaille.TabIndex = 50
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(674, 325)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(32, 13)
        Me.Label58.TabIndex = 1238
        Me.Label58.Text = "Taille"
        '
        'txtFinition
        '
        Me.txtFinition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFinition.Location = New System.Drawing.Point(423, 59)
        Me.txtFinition.MaxLength = 50
        Me.txtFinition.Name = "txtFinition"
        Me.txtFinition.Size = New System.Drawing.Size(180, 20)
        Me.txtFinition.TabIndex = 21
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(378, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 13)
        Me.Label15.TabIndex = 1309
        Me.Label15.Text = "Finition"
        '
        'txtSuspension
        '
        Me.txtSuspension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSuspension.Location = New System.Drawing.Point(712, 294)
        Me.txtSuspension.MaxLength = 50
        Me.txtSuspension.Name = "txtSuspension"
        Me.txtSuspension.Size = New System.Drawing.Size(180, 20)
        Me.txtSuspension.TabIndex = 49
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(644, 297)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(62, 13)
        Me.Label43.TabIndex = 1320
        Me.Label43.Text = "Suspension"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(656, 244)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 13)
        Me.Label26.TabIndex = 1318
        Me.Label26.Text = "Structure"
        '
        'txtStructure
        '
        Me.txtStructure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStructure.Location = New System.Drawing.Point(712, 241)
        Me.txtStructure.MaxLength = 50
        Me.txtStructure.Name = "txtStructure"
        Me.txtStructure.Size = New System.Drawing.Size(180, 20)
        Me.txtStructure.TabIndex = 47
        '
        'txtFrein
        '
        Me.txtFrein.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrein.Location = New System.Drawing.Point(423, 111)
        Me.txtFrein.MaxLength = 50
        Me.txtFrein.Name = "txtFrein"
        Me.txtFrein.Size = New System.Drawing.Size(180, 20)
        Me.txtFrein.TabIndex = 23
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(383, 114)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(35, 13)
        Me.Label45.TabIndex = 1294
        Me.Label45.Text = "Freins"
        '
        'TxtTransmission
        '
        Me.TxtTransmission.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTransmission.Location = New System.Drawing.Point(712, 372)
        Me.TxtTransmission.MaxLength = 50
        Me.TxtTransmission.Name = "TxtTransmission"
        Me.TxtTransmission.Size = New System.Drawing.Size(180, 20)
        Me.TxtTransmission.TabIndex = 52
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(638, 375)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 13)
        Me.Label46.TabIndex = 1292
        Me.Label46.Text = "Transmission"
        '
        'txtRayonFouille
        '
        Me.txtRayonFouille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRayonFouille.Location = New System.Drawing.Point(713, 190)
        Me.txtRayonFouille.MaxLength = 50
        Me.txtRayonFouille.Name = "txtRayonFouille"
        Me.txtRayonFouille.Size = New System.Drawing.Size(179, 20)
        Me.txtRayonFouille.TabIndex = 45
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(638, 193)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 13)
        Me.Label20.TabIndex = 1330
        Me.Label20.Text = "Rayon fouille"
        '
        'txtBennage
        '
        Me.txtBennage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBennage.Location = New System.Drawing.Point(127, 59)
        Me.txtBennage.MaxLength = 50
        Me.txtBennage.Name = "txtBennage"
        Me.txtBennage.Size = New System.Drawing.Size(180, 20)
        Me.txtBennage.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(95, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 1248
        Me.Label2.Text = "Age"
        '
        'txtAge
        '
        Me.txtAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge.Location = New System.Drawing.Point(127, 7)
        Me.txtAge.MaxLength = 50
        Me.txtAge.Name = "txtAge"
        Me.txtAge.Size = New System.Drawing.Size(180, 20)
        Me.txtAge.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(71, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 1296
        Me.Label4.Text = "Bennage"
        '
        'txtAttelage
        '
        Me.txtAttelage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAttelage.Location = New System.Drawing.Point(127, 33)
        Me.txtAttelage.MaxLength = 50
        Me.txtAttelage.Name = "txtAttelage"
        Me.txtAttelage.Size = New System.Drawing.Size(180, 20)
        Me.txtAttelage.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(75, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 1302
        Me.Label8.Text = "Attelage"
        '
        'txtCapaciteBenne
        '
        Me.txtCapaciteBenne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCapaciteBenne.Location = New System.Drawing.Point(127, 111)
        Me.txtCapaciteBenne.MaxLength = 50
        Me.txtCapaciteBenne.Name = "txtCapaciteBenne"
        Me.txtCapaciteBenne.Size = New System.Drawing.Size(180, 20)
        Me.txtCapaciteBenne.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 1224
        Me.Label1.Text = "Capacité Benne/Cuve"
        '
        'txtChassis
        '
        Me.txtChassis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChassis.Location = New System.Drawing.Point(127, 137)
        Me.txtChassis.MaxLength = 50
        Me.txtChassis.Name = "txtChassis"
        Me.txtChassis.Size = New System.Drawing.Size(180, 20)
        Me.txtChassis.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(78, 141)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 1312
        Me.Label16.Text = "Chassis"
        '
        'txtCouleur
        '
        Me.txtCouleur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCouleur.Location = New System.Drawing.Point(127, 215)
        Me.txtCouleur.MaxLength = 50
        Me.txtCouleur.Name = "txtCouleur"
        Me.txtCouleur.Size = New System.Drawing.Size(180, 20)
        Me.txtCouleur.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(56, 193)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 1257
        Me.Label17.Text = "Contenance"
        '
        'txtContenance
        '
        Me.txtContenance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContenance.Location = New System.Drawing.Point(127, 189)
        Me.txtContenance.MaxLength = 50
        Me.txtContenance.Name = "txtContenance"
        Me.txtContenance.Size = New System.Drawing.Size(180, 20)
        Me.txtContenance.TabIndex = 7
        '
        'txtCoffre
        '
        Me.txtCoffre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoffre.Location = New System.Drawing.Point(127, 163)
        Me.txtCoffre.MaxLength = 50
        Me.txtCoffre.Name = "txtCoffre"
        Me.txtCoffre.Size = New System.Drawing.Size(180, 20)
        Me.txtCoffre.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(86, 170)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 1253
        Me.Label21.Text = "Coffre"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(78, 219)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(43, 13)
        Me.Label35.TabIndex = 1305
        Me.Label35.Text = "Couleur"
        '
        'TxtDentCouteaux
        '
        Me.TxtDentCouteaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDentCouteaux.Location = New System.Drawing.Point(126, 241)
        Me.TxtDentCouteaux.MaxLength = 50
        Me.TxtDentCouteaux.Name = "TxtDentCouteaux"
        Me.TxtDentCouteaux.Size = New System.Drawing.Size(181, 20)
        Me.TxtDentCouteaux.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(30, 246)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 1237
        Me.Label3.Text = "Dents / Couteaux"
        '
        'txtDeport
        '
        Me.txtDeport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeport.Location = New System.Drawing.Point(127, 267)
        Me.txtDeport.MaxLength = 50
        Me.txtDeport.Name = "txtDeport"
        Me.txtDeport.Size = New System.Drawing.Size(180, 20)
        Me.txtDeport.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(82, 271)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 1310
        Me.Label6.Text = "Déport"
        '
        'txtDiametre
        '
        Me.txtDiametre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiametre.Location = New System.Drawing.Point(127, 293)
        Me.txtDiametre.MaxLength = 50
        Me.txtDiametre.Name = "txtDiametre"
        Me.txtDiametre.Size = New System.Drawing.Size(180, 20)
        Me.txtDiametre.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 297)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 1236
        Me.Label13.Text = "Diamètre"
        '
        'txtDimension
        '
        Me.txtDimension.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimension.Location = New System.Drawing.Point(127, 345)
        Me.txtDimension.MaxLength = 50
        Me.txtDimension.Name = "txtDimension"
        Me.txtDimension.Size = New System.Drawing.Size(180, 20)
        Me.txtDimension.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(65, 349)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 1247
        Me.Label14.Text = "Dimension"
        '
        'txtDimensionBenne
        '
        Me.txtDimensionBenne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimensionBenne.Location = New System.Drawing.Point(127, 371)
        Me.txtDimensionBenne.MaxLength = 50
        Me.txtDimensionBenne.Name = "txtDimensionBenne"
        Me.txtDimensionBenne.Size = New System.Drawing.Size(180, 20)
        Me.txtDimensionBenne.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(1, 375)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 13)
        Me.Label18.TabIndex = 1251
        Me.Label18.Text = "Dimension Benne/Cuve"
        '
        'txtDimensionCabine
        '
        Me.txtDimensionCabine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimensionCabine.Location = New System.Drawing.Point(127, 397)
        Me.txtDimensionCabine.MaxLength = 50
        Me.txtDimensionCabine.Name = "txtDimensionCabine"
        Me.txtDimensionCabine.Size = New System.Drawing.Size(180, 20)
        Me.txtDimensionCabine.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(30, 401)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 13)
        Me.Label22.TabIndex = 1326
        Me.Label22.Text = "Dimension cabine"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(26, 427)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(95, 13)
        Me.Label24.TabIndex = 1328
        Me.Label24.Text = "Dimension chenille"
        '
        'txtDimensionChenille
        '
        Me.txtDimensionChenille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimensionChenille.Location = New System.Drawing.Point(127, 423)
        Me.txtDimensionChenille.MaxLength = 50
        Me.txtDimensionChenille.Name = "txtDimensionChenille"
        Me.txtDimensionChenille.Size = New System.Drawing.Size(180, 20)
        Me.txtDimensionChenille.TabIndex = 16
        '
        'txtDiametreTravail
        '
        Me.txtDiametreTravail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiametreTravail.Location = New System.Drawing.Point(127, 319)
        Me.txtDiametreTravail.MaxLength = 50
        Me.txtDiametreTravail.Name = "txtDiametreTravail"
        Me.txtDiametreTravail.Size = New System.Drawing.Size(180, 20)
        Me.txtDiametreTravail.TabIndex = 12
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(41, 325)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(80, 13)
        Me.Label36.TabIndex = 1274
        Me.Label36.Text = "Diamètre travail"
        '
        'txtDimensionPlateau
        '
        Me.txtDimensionPlateau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimensionPlateau.Location = New System.Drawing.Point(127, 449)
        Me.txtDimensionPlateau.MaxLength = 50
        Me.txtDimensionPlateau.Name = "txtDimensionPlateau"
        Me.txtDimensionPlateau.Size = New System.Drawing.Size(180, 20)
        Me.txtDimensionPlateau.TabIndex = 17
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(27, 453)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(94, 13)
        Me.Label41.TabIndex = 1287
        Me.Label41.Text = "Dimension plateau"
        '
        'txtEmpattement
        '
        Me.txtEmpattement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpattement.Location = New System.Drawing.Point(128, 475)
        Me.txtEmpattement.MaxLength = 50
        Me.txtEmpattement.Name = "txtEmpattement"
        Me.txtEmpattement.Size = New System.Drawing.Size(179, 20)
        Me.txtEmpattement.TabIndex = 18
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(52, 479)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(69, 13)
        Me.Label44.TabIndex = 1284
        Me.Label44.Text = "Empattement"
        '
        'txtEnvergure
        '
        Me.txtEnvergure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEnvergure.Location = New System.Drawing.Point(423, 7)
        Me.txtEnvergure.MaxLength = 50
        Me.txtEnvergure.Name = "txtEnvergure"
        Me.txtEnvergure.Size = New System.Drawing.Size(180, 20)
        Me.txtEnvergure.TabIndex = 19
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(362, 10)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 13)
        Me.Label40.TabIndex = 1261
        Me.Label40.Text = "Envergure"
        '
        'txtEssieu
        '
        Me.txtEssieu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEssieu.Location = New System.Drawing.Point(423, 33)
        Me.txtEssieu.MaxLength = 50
        Me.txtEssieu.Name = "txtEssieu"
        Me.txtEssieu.Size = New System.Drawing.Size(180, 20)
        Me.txtEssieu.TabIndex = 20
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(380, 37)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(38, 13)
        Me.Label47.TabIndex = 1314
        Me.Label47.Text = "Essieu"
        '
        'txtFourche
        '
        Me.txtFourche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFourche.Location = New System.Drawing.Point(423, 85)
        Me.txtFourche.MaxLength = 50
        Me.txtFourche.Name = "txtFourche"
        Me.txtFourche.Size = New System.Drawing.Size(180, 20)
        Me.txtFourche.TabIndex = 22
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(372, 88)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(46, 13)
        Me.Label48.TabIndex = 1306
        Me.Label48.Text = "Fourche"
        '
        'txtGardeSol
        '
        Me.txtGardeSol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGardeSol.Location = New System.Drawing.Point(424, 137)
        Me.txtGardeSol.MaxLength = 50
        Me.txtGardeSol.Name = "txtGardeSol"
        Me.txtGardeSol.Size = New System.Drawing.Size(179, 20)
        Me.txtGardeSol.TabIndex = 24
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(351, 141)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 13)
        Me.Label9.TabIndex = 1285
        Me.Label9.Text = "Garde au sol"
        '
        'txtInclinaison
        '
        Me.txtInclinaison.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInclinaison.Location = New System.Drawing.Point(423, 267)
        Me.txtInclinaison.MaxLength = 50
        Me.txtInclinaison.Name = "txtInclinaison"
        Me.txtInclinaison.Size = New System.Drawing.Size(180, 20)
        Me.txtInclinaison.TabIndex = 29
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(361, 270)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 1324
        Me.Label5.Text = "Inclinaison"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(342, 244)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 1273
        Me.Label7.Text = "Hauteur travail"
        '
        'txtHauteurTravail
        '
        Me.txtHauteurTravail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurTravail.Location = New System.Drawing.Point(423, 241)
        Me.txtHauteurTravail.MaxLength = 50
        Me.txtHauteurTravail.Name = "txtHauteurTravail"
        Me.txtHauteurTravail.Size = New System.Drawing.Size(180, 20)
        Me.txtHauteurTravail.TabIndex = 28
        '
        'txtHauteurLevage
        '
        Me.txtHauteurLevage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurLevage.Location = New System.Drawing.Point(423, 189)
        Me.txtHauteurLevage.MaxLength = 50
        Me.txtHauteurLevage.Name = "txtHauteurLevage"
        Me.txtHauteurLevage.Size = New System.Drawing.Size(180, 20)
        Me.txtHauteurLevage.TabIndex = 26
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(334, 192)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 1281
        Me.Label10.Text = "Hauteur Levage"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(309, 218)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(109, 13)
        Me.Label25.TabIndex = 1265
        Me.Label25.Text = "Hauteur déversement"
        '
        'txtHauteurDeversement
        '
        Me.txtHauteurDeversement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHauteurDeversement.Location = New System.Drawing.Point(423, 215)
        Me.txtHauteurDeversement.MaxLength = 50
        Me.txtHauteurDeversement.Name = "txtHauteurDeversement"
        Me.txtHauteurDeversement.Size = New System.Drawing.Size(180, 20)
        Me.txtHauteurDeversement.TabIndex = 27
        '
        'txtHaut
        '
        Me.txtHaut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHaut.Location = New System.Drawing.Point(423, 163)
        Me.txtHaut.MaxLength = 50
        Me.txtHaut.Name = "txtHaut"
        Me.txtHaut.Size = New System.Drawing.Size(180, 20)
        Me.txtHaut.TabIndex = 25
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(373, 169)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(45, 13)
        Me.Label30.TabIndex = 1232
        Me.Label30.Text = "Hauteur"
        '
        'txtMatiere
        '
        Me.txtMatiere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMatiere.Location = New System.Drawing.Point(423, 371)
        Me.txtMatiere.MaxLength = 50
        Me.txtMatiere.Name = "txtMatiere"
        Me.txtMatiere.Size = New System.Drawing.Size(180, 20)
        Me.txtMatiere.TabIndex = 33
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(376, 377)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(42, 13)
        Me.Label42.TabIndex = 1300
        Me.Label42.Text = "Matière"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(329, 325)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(89, 13)
        Me.Label49.TabIndex = 1275
        Me.Label49.Text = "Largeur de travail"
        '
        'txtLargeurTravail
        '
        Me.txtLargeurTravail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLargeurTravail.Location = New System.Drawing.Point(423, 319)
        Me.txtLargeurTravail.MaxLength = 50
        Me.txtLargeurTravail.Name = "txtLargeurTravail"
        Me.txtLargeurTravail.Size = New System.Drawing.Size(180, 20)
        Me.txtLargeurTravail.TabIndex = 31
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(375, 299)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(43, 13)
        Me.Label50.TabIndex = 1234
        Me.Label50.Text = "Largeur"
        '
        'txtLarg
        '
        Me.txtLarg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLarg.Location = New System.Drawing.Point(423, 293)
        Me.txtLarg.MaxLength = 50
        Me.txtLarg.Name = "txtLarg"
        Me.txtLarg.Size = New System.Drawing.Size(180, 20)
        Me.txtLarg.TabIndex = 30
        '
        'txtLong
        '
        Me.txtLong.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLong.Location = New System.Drawing.Point(423, 345)
        Me.txtLong.MaxLength = 50
        Me.txtLong.Name = "txtLong"
        Me.txtLong.Size = New System.Drawing.Size(180, 20)
        Me.txtLong.TabIndex = 32
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(366, 351)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(52, 13)
        Me.Label53.TabIndex = 1233
        Me.Label53.Text = "Longueur"
        '
        'txtNacelle
        '
        Me.txtNacelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNacelle.Location = New System.Drawing.Point(423, 397)
        Me.txtNacelle.MaxLength = 50
        Me.txtNacelle.Name = "txtNacelle"
        Me.txtNacelle.Size = New System.Drawing.Size(180, 20)
        Me.txtNacelle.TabIndex = 34
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(375, 403)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(43, 13)
        Me.Label29.TabIndex = 1231
        Me.Label29.Text = "Nacelle"
        '
        'txtPalier
        '
        Me.txtPalier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPalier.Location = New System.Drawing.Point(423, 423)
        Me.txtPalier.MaxLength = 50
        Me.txtPalier.Name = "txtPalier"
        Me.txtPalier.Size = New System.Drawing.Size(180, 20)
        Me.txtPalier.TabIndex = 35
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(385, 429)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(33, 13)
        Me.Label28.TabIndex = 1322
        Me.Label28.Text = "Palier"
        '
        'txtPoids
        '
        Me.txtPoids.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoids.Location = New System.Drawing.Point(423, 449)
        Me.txtPoids.MaxLength = 50
        Me.txtPoids.Name = "txtPoids"
        Me.txtPoids.Size = New System.Drawing.Size(180, 20)
        Me.txtPoids.TabIndex = 36
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(385, 455)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(33, 13)
        Me.Label32.TabIndex = 1245
        Me.Label32.Text = "Poids"
        '
        'txtPorte
        '
        Me.txtPorte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorte.Location = New System.Drawing.Point(423, 475)
        Me.txtPorte.MaxLength = 50
        Me.txtPorte.Name = "txtPorte"
        Me.txtPorte.Size = New System.Drawing.Size(180, 20)
        Me.txtPorte.TabIndex = 37
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(380, 478)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(37, 13)
        Me.Label33.TabIndex = 1316
        Me.Label33.Text = "Portes"
        '
        'txtPosition
        '
        Me.txtPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosition.Location = New System.Drawing.Point(712, 8)
        Me.txtPosition.MaxLength = 50
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(180, 20)
        Me.txtPosition.TabIndex = 38
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(662, 11)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(44, 13)
        Me.Label34.TabIndex = 1298
        Me.Label34.Text = "Position"
        '
        'txtProfondeurCoupe
        '
        Me.txtProfondeurCoupe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfondeurCoupe.Location = New System.Drawing.Point(712, 34)
        Me.txtProfondeurCoupe.MaxLength = 50
        Me.txtProfondeurCoupe.Name = "txtProfondeurCoupe"
        Me.txtProfondeurCoupe.Size = New System.Drawing.Size(180, 20)
        Me.txtProfondeurCoupe.TabIndex = 39
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(614, 37)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(92, 13)
        Me.Label37.TabIndex = 1277
        Me.Label37.Text = "Profondeur coupe"
        '
        'txtProfondeurFouille
        '
        Me.txtProfondeurFouille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfondeurFouille.Location = New System.Drawing.Point(712, 60)
        Me.txtProfondeurFouille.MaxLength = 50
        Me.txtProfondeurFouille.Name = "txtProfondeurFouille"
        Me.txtProfondeurFouille.Size = New System.Drawing.Size(180, 20)
        Me.txtProfondeurFouille.TabIndex = 40
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(617, 63)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(89, 13)
        Me.Label38.TabIndex = 1268
        Me.Label38.Text = "Profondeur fouille"
        '
        'txtPrecision
        '
        Me.txtPrecision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrecision.Location = New System.Drawing.Point(713, 86)
        Me.txtPrecision.MaxLength = 50
        Me.txtPrecision.Name = "txtPrecision"
        Me.txtPrecision.Size = New System.Drawing.Size(179, 20)
        Me.txtPrecision.TabIndex = 41
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(656, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(50, 13)
        Me.Label39.TabIndex = 1289
        Me.Label39.Text = "Précision"
        '
        'txtProfondeur
        '
        Me.txtProfondeur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfondeur.Location = New System.Drawing.Point(712, 112)
        Me.txtProfondeur.MaxLength = 50
        Me.txtProfondeur.Name = "txtProfondeur"
        Me.txtProfondeur.Size = New System.Drawing.Size(180, 20)
        Me.txtProfondeur.TabIndex = 42
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(647, 115)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(59, 13)
        Me.Label51.TabIndex = 1244
        Me.Label51.Text = "Profondeur"
        '
        'txtVolume
        '
        Me.txtVolume.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVolume.Location = New System.Drawing.Point(712, 398)
        Me.txtVolume.MaxLength = 50
        Me.txtVolume.Name = "txtVolume"
        Me.txtVolume.Size = New System.Drawing.Size(180, 20)
        Me.txtVolume.TabIndex = 53
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(664, 401)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(42, 13)
        Me.Label54.TabIndex = 1256
        Me.Label54.Text = "Volume"
        '
        'CtrlMaterielTPTab2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.txtVolume)
        Me.Controls.Add(Me.txtProfondeur)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.txtPrecision)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.txtProfondeurCoupe)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.txtHaut)
        Me.Controls.Add(Me.txtProfondeurFouille)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.txtLong)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtNacelle)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtPosition)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtPorte)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.txtLarg)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.txtPalier)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPoids)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtCouleur)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtLargeurTravail)
        Me.Controls.Add(Me.txtRayonFouille)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.txtCoffre)
        Me.Controls.Add(Me.txtMatiere)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.txtGardeSol)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtHauteurDeversement)
        Me.Controls.Add(Me.txtEssieu)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtFourche)
        Me.Controls.Add(Me.txtHauteurLevage)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.txtHauteurTravail)
        Me.Controls.Add(Me.txtEnvergure)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.txtInclinaison)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDimensionPlateau)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtEmpattement)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txtDimension)
        Me.Controls.Add(Me.txtDimensionChenille)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtDiametre)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtAttelage)
        Me.Controls.Add(Me.txtDiametreTravail)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.txtContenance)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtDimensionCabine)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtChassis)
        Me.Controls.Add(Me.txtDimensionBenne)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtDentCouteaux)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCapaciteBenne)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBennage)
        Me.Controls.Add(Me.txtAge)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFinition)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtDeport)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSuspension)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtStructure)
        Me.Controls.Add(Me.txtFrein)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.TxtTransmission)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.txtCapacite)
        Me.Controls.Add(Me.txtRayonBraquage)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtRayonAction)
        Me.Controls.Add(Me.txtSortieTelescopique)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtTirantEau)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtSurface)
        Me.Controls.Add(Me.txtTaille)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.Label12)
        Me.Name = "CtrlMaterielTPTab2"
        Me.Size = New System.Drawing.Size(900, 500)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtFinition As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtSuspension As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtStructure As System.Windows.Forms.TextBox
    Friend WithEvents txtFrein As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TxtTransmission As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtCapacite As System.Windows.Forms.TextBox
    Friend WithEvents txtRayonBraquage As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtRayonAction As System.Windows.Forms.TextBox
    Friend WithEvents txtSortieTelescopique As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtTirantEau As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtSurface As System.Windows.Forms.TextBox
    Friend WithEvents txtTaille As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txtRayonFouille As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAttelage As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBennage As System.Windows.Forms.TextBox
    Friend WithEvents txtAge As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCapaciteBenne As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtChassis As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtCouleur As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtCoffre As System.Windows.Forms.TextBox
    Friend WithEvents txtContenance As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtDentCouteaux As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDeport As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDiametre As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDimension As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionBenne As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionChenille As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionCabine As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDiametreTravail As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtDimensionPlateau As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtEmpattement As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtEnvergure As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtEssieu As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtFourche As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtGardeSol As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtHauteurDeversement As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtHauteurLevage As System.Windows.Forms.TextBox
    Friend WithEvents txtHauteurTravail As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtInclinaison As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHaut As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtLong As System.Windows.Forms.TextBox
    Friend WithEvents txtLarg As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtLargeurTravail As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtMatiere As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtNacelle As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtPalier As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtPoids As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtPorte As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtProfondeurCoupe As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtProfondeurFouille As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtPrecision As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtProfondeur As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label

End Class
