<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTP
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TxtRemarqueLoc = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtRemarqueVente = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtAccessoireDispoVente = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtReservoir = New System.Windows.Forms.TextBox()
        Me.TxtHautDeverse = New System.Windows.Forms.TextBox()
        Me.TxtCapLevage2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCapLevage1 = New System.Windows.Forms.TextBox()
        Me.TxtProFouille = New System.Windows.Forms.TextBox()
        Me.TxtPoids = New System.Windows.Forms.TextBox()
        Me.TxtHaut = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtLong = New System.Windows.Forms.TextBox()
        Me.TxtHautTrans = New System.Windows.Forms.TextBox()
        Me.TxtLarg = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtLongTrans = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtLargTransp = New System.Windows.Forms.TextBox()
        Me.TxtIdItem = New System.Windows.Forms.TextBox()
        Me.TxtLibelleItem = New System.Windows.Forms.TextBox()
        Me.TxtRef = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAutonomie = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtConso = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBoxLoc = New System.Windows.Forms.GroupBox()
        Me.CtrlItemTarif1 = New galrarix.soltetia.UiLibForm.CtrlItemTarifMulti()
        Me.CboMettreEnLoc = New galrarix.soltetia.UiLibForm.CboYesNo()
        Me.GroupBoxVente = New System.Windows.Forms.GroupBox()
        Me.CtrlLabelUniteMonnaie3 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie2 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.txtDelaiAttente = New System.Windows.Forms.TextBox()
        Me.txtTarifVenteMini = New System.Windows.Forms.TextBox()
        Me.txtTarifVenteConseil = New System.Windows.Forms.TextBox()
        Me.txtTarifAchat = New System.Windows.Forms.TextBox()
        Me.CboItemGroupType1 = New galrarix.soltetia.UiLibForm.cboItemGroupType()
        Me.CboActiviteType1 = New galrarix.soltetia.UiLibForm.CboActiviteType()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxLoc.SuspendLayout()
        Me.GroupBoxVente.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TxtRemarqueLoc
        '
        Me.TxtRemarqueLoc.Location = New System.Drawing.Point(68, 382)
        Me.TxtRemarqueLoc.MaxLength = 4000
        Me.TxtRemarqueLoc.Multiline = True
        Me.TxtRemarqueLoc.Name = "TxtRemarqueLoc"
        Me.TxtRemarqueLoc.Size = New System.Drawing.Size(275, 39)
        Me.TxtRemarqueLoc.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 385)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 13)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Remarque"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(137, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(92, 13)
        Me.Label14.TabIndex = 54
        Me.Label14.Text = "Mettre en location"
        '
        'TxtRemarqueVente
        '
        Me.TxtRemarqueVente.Location = New System.Drawing.Point(33, 262)
        Me.TxtRemarqueVente.MaxLength = 4000
        Me.TxtRemarqueVente.Multiline = True
        Me.TxtRemarqueVente.Name = "TxtRemarqueVente"
        Me.TxtRemarqueVente.Size = New System.Drawing.Size(294, 91)
        Me.TxtRemarqueVente.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(22, 246)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(86, 13)
        Me.Label21.TabIndex = 79
        Me.Label21.Text = "Remarque vente"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(384, 41)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 80
        Me.Label22.Text = "Activité "
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(79, 13)
        Me.Label23.TabIndex = 81
        Me.Label23.Text = "Tarif vente mini"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 54)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(102, 13)
        Me.Label24.TabIndex = 82
        Me.Label24.Text = "Tarif vente conseillé"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 33)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 83
        Me.Label25.Text = "Tarif achat"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 104)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 84
        Me.Label26.Text = "Délai attente"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Enabled = False
        Me.Label27.Location = New System.Drawing.Point(18, 145)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(190, 13)
        Me.Label27.TabIndex = 85
        Me.Label27.Text = "Accessoires complémentaires existants"
        '
        'TxtAccessoireDispoVente
        '
        Me.TxtAccessoireDispoVente.Enabled = False
        Me.TxtAccessoireDispoVente.Location = New System.Drawing.Point(33, 169)
        Me.TxtAccessoireDispoVente.MaxLength = 4000
        Me.TxtAccessoireDispoVente.Multiline = True
        Me.TxtAccessoireDispoVente.Name = "TxtAccessoireDispoVente"
        Me.TxtAccessoireDispoVente.Size = New System.Drawing.Size(294, 62)
        Me.TxtAccessoireDispoVente.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 46)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(52, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Categorie"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 322)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Profondeur fouille"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Poids"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Hauteur"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 374)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Contenance réservoir"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Longueur"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 348)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Hauteur déversement"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "Capacité levage 2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 272)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Capacité levage 1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Largeur"
        '
        'TxtReservoir
        '
        Me.TxtReservoir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtReservoir.Location = New System.Drawing.Point(142, 371)
        Me.TxtReservoir.MaxLength = 20
        Me.TxtReservoir.Name = "TxtReservoir"
        Me.TxtReservoir.Size = New System.Drawing.Size(179, 20)
        Me.TxtReservoir.TabIndex = 13
        '
        'TxtHautDeverse
        '
        Me.TxtHautDeverse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtHautDeverse.Location = New System.Drawing.Point(142, 345)
        Me.TxtHautDeverse.MaxLength = 20
        Me.TxtHautDeverse.Name = "TxtHautDeverse"
        Me.TxtHautDeverse.Size = New System.Drawing.Size(179, 20)
        Me.TxtHautDeverse.TabIndex = 12
        '
        'TxtCapLevage2
        '
        Me.TxtCapLevage2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCapLevage2.Location = New System.Drawing.Point(142, 293)
        Me.TxtCapLevage2.MaxLength = 20
        Me.TxtCapLevage2.Name = "TxtCapLevage2"
        Me.TxtCapLevage2.Size = New System.Drawing.Size(179, 20)
        Me.TxtCapLevage2.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 400)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 13)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Longueur transport"
        '
        'TxtCapLevage1
        '
        Me.TxtCapLevage1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCapLevage1.Location = New System.Drawing.Point(142, 267)
        Me.TxtCapLevage1.MaxLength = 20
        Me.TxtCapLevage1.Name = "TxtCapLevage1"
        Me.TxtCapLevage1.Size = New System.Drawing.Size(179, 20)
        Me.TxtCapLevage1.TabIndex = 9
        '
        'TxtProFouille
        '
        Me.TxtProFouille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProFouille.Location = New System.Drawing.Point(142, 319)
        Me.TxtProFouille.MaxLength = 20
        Me.TxtProFouille.Name = "TxtProFouille"
        Me.TxtProFouille.Size = New System.Drawing.Size(179, 20)
        Me.TxtProFouille.TabIndex = 11
        '
        'TxtPoids
        '
        Me.TxtPoids.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPoids.Location = New System.Drawing.Point(142, 189)
        Me.TxtPoids.MaxLength = 20
        Me.TxtPoids.Name = "TxtPoids"
        Me.TxtPoids.Size = New System.Drawing.Size(179, 20)
        Me.TxtPoids.TabIndex = 6
        '
        'TxtHaut
        '
        Me.TxtHaut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtHaut.Location = New System.Drawing.Point(142, 163)
        Me.TxtHaut.MaxLength = 20
        Me.TxtHaut.Name = "TxtHaut"
        Me.TxtHaut.Size = New System.Drawing.Size(179, 20)
        Me.TxtHaut.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 426)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(89, 13)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "Hauteur transport"
        '
        'TxtLong
        '
        Me.TxtLong.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLong.Location = New System.Drawing.Point(142, 111)
        Me.TxtLong.MaxLength = 20
        Me.TxtLong.Name = "TxtLong"
        Me.TxtLong.Size = New System.Drawing.Size(179, 20)
        Me.TxtLong.TabIndex = 3
        '
        'TxtHautTrans
        '
        Me.TxtHautTrans.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtHautTrans.Location = New System.Drawing.Point(142, 423)
        Me.TxtHautTrans.MaxLength = 20
        Me.TxtHautTrans.Name = "TxtHautTrans"
        Me.TxtHautTrans.Size = New System.Drawing.Size(179, 20)
        Me.TxtHautTrans.TabIndex = 15
        '
        'TxtLarg
        '
        Me.TxtLarg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLarg.Location = New System.Drawing.Point(142, 137)
        Me.TxtLarg.MaxLength = 20
        Me.TxtLarg.Name = "TxtLarg"
        Me.TxtLarg.Size = New System.Drawing.Size(179, 20)
        Me.TxtLarg.TabIndex = 4
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 452)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 13)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "Largeur transport"
        '
        'TxtLongTrans
        '
        Me.TxtLongTrans.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLongTrans.Location = New System.Drawing.Point(142, 397)
        Me.TxtLongTrans.MaxLength = 20
        Me.TxtLongTrans.Name = "TxtLongTrans"
        Me.TxtLongTrans.Size = New System.Drawing.Size(179, 20)
        Me.TxtLongTrans.TabIndex = 14
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(55, 13)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "Id matériel"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Référence"
        '
        'TxtLargTransp
        '
        Me.TxtLargTransp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLargTransp.Location = New System.Drawing.Point(142, 449)
        Me.TxtLargTransp.MaxLength = 20
        Me.TxtLargTransp.Name = "TxtLargTransp"
        Me.TxtLargTransp.Size = New System.Drawing.Size(179, 20)
        Me.TxtLargTransp.TabIndex = 16
        '
        'TxtIdItem
        '
        Me.TxtIdItem.Location = New System.Drawing.Point(81, 15)
        Me.TxtIdItem.MaxLength = 10
        Me.TxtIdItem.Name = "TxtIdItem"
        Me.TxtIdItem.Size = New System.Drawing.Size(59, 20)
        Me.TxtIdItem.TabIndex = 57
        '
        'TxtLibelleItem
        '
        Me.TxtLibelleItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtLibelleItem.Location = New System.Drawing.Point(220, 12)
        Me.TxtLibelleItem.MaxLength = 50
        Me.TxtLibelleItem.Name = "TxtLibelleItem"
        Me.TxtLibelleItem.Size = New System.Drawing.Size(540, 20)
        Me.TxtLibelleItem.TabIndex = 0
        '
        'TxtRef
        '
        Me.TxtRef.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtRef.Location = New System.Drawing.Point(81, 70)
        Me.TxtRef.MaxLength = 50
        Me.TxtRef.Name = "TxtRef"
        Me.TxtRef.Size = New System.Drawing.Size(240, 20)
        Me.TxtRef.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(177, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Libellé"
        '
        'txtAutonomie
        '
        Me.txtAutonomie.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAutonomie.Location = New System.Drawing.Point(142, 215)
        Me.txtAutonomie.MaxLength = 20
        Me.txtAutonomie.Name = "txtAutonomie"
        Me.txtAutonomie.Size = New System.Drawing.Size(179, 20)
        Me.txtAutonomie.TabIndex = 7
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 219)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 90
        Me.Label28.Text = "Autonomie"
        '
        'TxtConso
        '
        Me.TxtConso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtConso.Location = New System.Drawing.Point(142, 241)
        Me.TxtConso.MaxLength = 20
        Me.TxtConso.Name = "TxtConso"
        Me.TxtConso.Size = New System.Drawing.Size(179, 20)
        Me.TxtConso.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 246)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(76, 13)
        Me.Label29.TabIndex = 91
        Me.Label29.Text = "Consommation"
        '
        'GroupBoxLoc
        '
        Me.GroupBoxLoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxLoc.Controls.Add(Me.CtrlItemTarif1)
        Me.GroupBoxLoc.Controls.Add(Me.TxtRemarqueLoc)
        Me.GroupBoxLoc.Controls.Add(Me.Label19)
        Me.GroupBoxLoc.Controls.Add(Me.CboMettreEnLoc)
        Me.GroupBoxLoc.Controls.Add(Me.Label14)
        Me.GroupBoxLoc.Location = New System.Drawing.Point(12, 96)
        Me.GroupBoxLoc.Name = "GroupBoxLoc"
        Me.GroupBoxLoc.Size = New System.Drawing.Size(421, 428)
        Me.GroupBoxLoc.TabIndex = 95
        Me.GroupBoxLoc.TabStop = False
        Me.GroupBoxLoc.Text = "Détails location"
        Me.GroupBoxLoc.Visible = False
        '
        'CtrlItemTarif1
        '
        Me.CtrlItemTarif1.AppContext = Nothing
        Me.CtrlItemTarif1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CtrlItemTarif1.Location = New System.Drawing.Point(11, 49)
        Me.CtrlItemTarif1.MaximumSize = New System.Drawing.Size(390, 330)
        Me.CtrlItemTarif1.MinimumSize = New System.Drawing.Size(390, 330)
        Me.CtrlItemTarif1.Name = "CtrlItemTarif1"
        Me.CtrlItemTarif1.Size = New System.Drawing.Size(390, 330)
        Me.CtrlItemTarif1.TabIndex = 4
        Me.CtrlItemTarif1.VPro = False
        '
        'CboMettreEnLoc
        '
        Me.CboMettreEnLoc.Location = New System.Drawing.Point(235, 13)
        Me.CboMettreEnLoc.Name = "CboMettreEnLoc"
        Me.CboMettreEnLoc.Size = New System.Drawing.Size(71, 22)
        Me.CboMettreEnLoc.TabIndex = 0
        '
        'GroupBoxVente
        '
        Me.GroupBoxVente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVente.Controls.Add(Me.CtrlLabelUniteMonnaie3)
        Me.GroupBoxVente.Controls.Add(Me.CtrlLabelUniteMonnaie2)
        Me.GroupBoxVente.Controls.Add(Me.CtrlLabelUniteMonnaie1)
        Me.GroupBoxVente.Controls.Add(Me.txtDelaiAttente)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifVenteMini)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifVenteConseil)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifAchat)
        Me.GroupBoxVente.Controls.Add(Me.Label21)
        Me.GroupBoxVente.Controls.Add(Me.TxtRemarqueVente)
        Me.GroupBoxVente.Controls.Add(Me.TxtAccessoireDispoVente)
        Me.GroupBoxVente.Controls.Add(Me.Label24)
        Me.GroupBoxVente.Controls.Add(Me.Label25)
        Me.GroupBoxVente.Controls.Add(Me.Label23)
        Me.GroupBoxVente.Controls.Add(Me.Label27)
        Me.GroupBoxVente.Controls.Add(Me.Label26)
        Me.GroupBoxVente.Location = New System.Drawing.Point(348, 70)
        Me.GroupBoxVente.Name = "GroupBoxVente"
        Me.GroupBoxVente.Size = New System.Drawing.Size(412, 421)
        Me.GroupBoxVente.TabIndex = 96
        Me.GroupBoxVente.TabStop = False
        Me.GroupBoxVente.Text = "Détails vente"
        Me.GroupBoxVente.Visible = False
        '
        'CtrlLabelUniteMonnaie3
        '
        Me.CtrlLabelUniteMonnaie3.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie3.AutoSize = True
        Me.CtrlLabelUniteMonnaie3.Location = New System.Drawing.Point(253, 54)
        Me.CtrlLabelUniteMonnaie3.Name = "CtrlLabelUniteMonnaie3"
        Me.CtrlLabelUniteMonnaie3.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie3.TabIndex = 103
        '
        'CtrlLabelUniteMonnaie2
        '
        Me.CtrlLabelUniteMonnaie2.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie2.AutoSize = True
        Me.CtrlLabelUniteMonnaie2.Location = New System.Drawing.Point(253, 80)
        Me.CtrlLabelUniteMonnaie2.Name = "CtrlLabelUniteMonnaie2"
        Me.CtrlLabelUniteMonnaie2.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie2.TabIndex = 102
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie1.AutoSize = True
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(253, 28)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 101
        '
        'txtDelaiAttente
        '
        Me.txtDelaiAttente.Location = New System.Drawing.Point(155, 103)
        Me.txtDelaiAttente.MaxLength = 20
        Me.txtDelaiAttente.Name = "txtDelaiAttente"
        Me.txtDelaiAttente.Size = New System.Drawing.Size(172, 20)
        Me.txtDelaiAttente.TabIndex = 3
        '
        'txtTarifVenteMini
        '
        Me.txtTarifVenteMini.Location = New System.Drawing.Point(155, 77)
        Me.txtTarifVenteMini.MaxLength = 11
        Me.txtTarifVenteMini.Name = "txtTarifVenteMini"
        Me.txtTarifVenteMini.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifVenteMini.TabIndex = 2
        '
        'txtTarifVenteConseil
        '
        Me.txtTarifVenteConseil.Location = New System.Drawing.Point(155, 51)
        Me.txtTarifVenteConseil.MaxLength = 11
        Me.txtTarifVenteConseil.Name = "txtTarifVenteConseil"
        Me.txtTarifVenteConseil.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifVenteConseil.TabIndex = 1
        '
        'txtTarifAchat
        '
        Me.txtTarifAchat.Location = New System.Drawing.Point(155, 26)
        Me.txtTarifAchat.MaxLength = 11
        Me.txtTarifAchat.Name = "txtTarifAchat"
        Me.txtTarifAchat.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifAchat.TabIndex = 0
        '
        'CboItemGroupType1
        '
        Me.CboItemGroupType1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = False
        Me.CboItemGroupType1.LibelleElementAucun = "Aucun"
        Me.CboItemGroupType1.Location = New System.Drawing.Point(81, 41)
        Me.CboItemGroupType1.Name = "CboItemGroupType1"
        Me.CboItemGroupType1.ShowElementAucun = True
        Me.CboItemGroupType1.ShowTousLesElements = True
        Me.CboItemGroupType1.Size = New System.Drawing.Size(240, 23)
        Me.CboItemGroupType1.TabIndex = 1
        '
        'CboActiviteType1
        '
        Me.CboActiviteType1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboActiviteType1.Location = New System.Drawing.Point(457, 41)
        Me.CboActiviteType1.Name = "CboActiviteType1"
        Me.CboActiviteType1.ShowElementAucun = True
        Me.CboActiviteType1.Size = New System.Drawing.Size(303, 23)
        Me.CboActiviteType1.TabIndex = 17
        '
        'CtrlMaterielTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxLoc)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TxtIdItem)
        Me.Controls.Add(Me.TxtRef)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TxtLibelleItem)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TxtConso)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtLarg)
        Me.Controls.Add(Me.txtAutonomie)
        Me.Controls.Add(Me.TxtLong)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CboItemGroupType1)
        Me.Controls.Add(Me.TxtHaut)
        Me.Controls.Add(Me.CboActiviteType1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtPoids)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TxtProFouille)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TxtCapLevage1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtCapLevage2)
        Me.Controls.Add(Me.TxtLongTrans)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtReservoir)
        Me.Controls.Add(Me.TxtHautDeverse)
        Me.Controls.Add(Me.TxtLargTransp)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtHautTrans)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBoxVente)
        Me.Name = "CtrlMaterielTP"
        Me.Size = New System.Drawing.Size(777, 501)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxLoc.ResumeLayout(False)
        Me.GroupBoxLoc.PerformLayout()
        Me.GroupBoxVente.ResumeLayout(False)
        Me.GroupBoxVente.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents TxtRemarqueLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CboMettreEnLoc As CboYesNo
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarqueVente As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtAccessoireDispoVente As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CboActiviteType1 As CboActiviteType
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CboItemGroupType1 As cboItemGroupType
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtConso As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtRef As System.Windows.Forms.TextBox
    Friend WithEvents TxtLibelleItem As System.Windows.Forms.TextBox
    Friend WithEvents TxtIdItem As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtLarg As System.Windows.Forms.TextBox
    Friend WithEvents TxtLong As System.Windows.Forms.TextBox
    Friend WithEvents TxtHaut As System.Windows.Forms.TextBox
    Friend WithEvents TxtPoids As System.Windows.Forms.TextBox
    Friend WithEvents TxtProFouille As System.Windows.Forms.TextBox
    Friend WithEvents TxtCapLevage1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCapLevage2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtHautDeverse As System.Windows.Forms.TextBox
    Friend WithEvents TxtReservoir As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAutonomie As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtLongTrans As System.Windows.Forms.TextBox
    Friend WithEvents TxtLargTransp As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtHautTrans As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxVente As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxLoc As System.Windows.Forms.GroupBox
    Friend WithEvents txtDelaiAttente As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifVenteMini As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifVenteConseil As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifAchat As System.Windows.Forms.TextBox
    Friend WithEvents CtrlLabelUniteMonnaie3 As CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie2 As CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie1 As CtrlLabelUniteMonnaie
    Friend WithEvents CtrlItemTarif1 As CtrlItemTarifMulti

End Class
