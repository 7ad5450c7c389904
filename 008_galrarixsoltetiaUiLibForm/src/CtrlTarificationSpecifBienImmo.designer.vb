<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlTarificationSpecifBienImmo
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ChkTaxeSejour = New System.Windows.Forms.CheckBox()
        Me.lblNbPersonneTaxeSejour = New System.Windows.Forms.Label()
        Me.txtMontantVehicule = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRepasMatin = New System.Windows.Forms.Label()
        Me.CboRepasSoir = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboRepasMidi = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboRepasMatin = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkOrdinateur = New System.Windows.Forms.CheckBox()
        Me.lblNbAnimaux = New System.Windows.Forms.Label()
        Me.CtrlLabelUniteMonnaie4 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.txtMontantTel = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CtrlLabelUniteMonnaie3 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie2 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.chkLinge = New System.Windows.Forms.CheckBox()
        Me.ChkHonoraireAgence = New System.Windows.Forms.CheckBox()
        Me.ChkMenage = New System.Windows.Forms.CheckBox()
        Me.ChkWifi = New System.Windows.Forms.CheckBox()
        Me.ChkEau = New System.Windows.Forms.CheckBox()
        Me.ChkGaz = New System.Windows.Forms.CheckBox()
        Me.ChkElectricite = New System.Windows.Forms.CheckBox()
        Me.ChkChauffage = New System.Windows.Forms.CheckBox()
        Me.ChkNettoyage = New System.Windows.Forms.CheckBox()
        Me.ChkInternet = New System.Windows.Forms.CheckBox()
        Me.ChkVaisselle = New System.Windows.Forms.CheckBox()
        Me.chkDraps = New System.Windows.Forms.CheckBox()
        Me.CboNbAnimaux = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkAnimaux = New System.Windows.Forms.CheckBox()
        Me.ChkPersonneSupp = New System.Windows.Forms.CheckBox()
        Me.CboAdultSupp = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbPersonneTaxeSejour = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboEnfantSupp = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.lblAdultSupp = New System.Windows.Forms.Label()
        Me.lblEnfantSupp = New System.Windows.Forms.Label()
        Me.txtMontantLoisir = New System.Windows.Forms.TextBox()
        Me.txtMontantFraisDivers = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkTaxeSejour
        '
        Me.ChkTaxeSejour.AutoSize = True
        Me.ChkTaxeSejour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTaxeSejour.Location = New System.Drawing.Point(24, 107)
        Me.ChkTaxeSejour.Name = "ChkTaxeSejour"
        Me.ChkTaxeSejour.Size = New System.Drawing.Size(98, 17)
        Me.ChkTaxeSejour.TabIndex = 39
        Me.ChkTaxeSejour.Text = "Taxe de Séjour"
        Me.ChkTaxeSejour.UseVisualStyleBackColor = True
        '
        'lblNbPersonneTaxeSejour
        '
        Me.lblNbPersonneTaxeSejour.AutoSize = True
        Me.lblNbPersonneTaxeSejour.Enabled = False
        Me.lblNbPersonneTaxeSejour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNbPersonneTaxeSejour.Location = New System.Drawing.Point(79, 133)
        Me.lblNbPersonneTaxeSejour.Name = "lblNbPersonneTaxeSejour"
        Me.lblNbPersonneTaxeSejour.Size = New System.Drawing.Size(57, 13)
        Me.lblNbPersonneTaxeSejour.TabIndex = 40
        Me.lblNbPersonneTaxeSejour.Text = "Personnes"
        '
        'txtMontantVehicule
        '
        Me.txtMontantVehicule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantVehicule.Location = New System.Drawing.Point(233, 183)
        Me.txtMontantVehicule.Name = "txtMontantVehicule"
        Me.txtMontantVehicule.Size = New System.Drawing.Size(61, 20)
        Me.txtMontantVehicule.TabIndex = 346
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(21, 186)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(196, 13)
        Me.Label15.TabIndex = 340
        Me.Label15.Text = "Location véhicule (Vélo,Moto,Voiture,...)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.lblRepasMatin)
        Me.GroupBox3.Controls.Add(Me.CboRepasSoir)
        Me.GroupBox3.Controls.Add(Me.CboRepasMidi)
        Me.GroupBox3.Controls.Add(Me.CboRepasMatin)
        Me.GroupBox3.Controls.Add(Me.ChkOrdinateur)
        Me.GroupBox3.Controls.Add(Me.lblNbAnimaux)
        Me.GroupBox3.Controls.Add(Me.CtrlLabelUniteMonnaie4)
        Me.GroupBox3.Controls.Add(Me.txtMontantTel)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.CtrlLabelUniteMonnaie3)
        Me.GroupBox3.Controls.Add(Me.CtrlLabelUniteMonnaie2)
        Me.GroupBox3.Controls.Add(Me.CtrlLabelUniteMonnaie1)
        Me.GroupBox3.Controls.Add(Me.chkLinge)
        Me.GroupBox3.Controls.Add(Me.ChkHonoraireAgence)
        Me.GroupBox3.Controls.Add(Me.ChkMenage)
        Me.GroupBox3.Controls.Add(Me.ChkWifi)
        Me.GroupBox3.Controls.Add(Me.ChkEau)
        Me.GroupBox3.Controls.Add(Me.ChkGaz)
        Me.GroupBox3.Controls.Add(Me.ChkElectricite)
        Me.GroupBox3.Controls.Add(Me.ChkChauffage)
        Me.GroupBox3.Controls.Add(Me.ChkNettoyage)
        Me.GroupBox3.Controls.Add(Me.ChkInternet)
        Me.GroupBox3.Controls.Add(Me.ChkVaisselle)
        Me.GroupBox3.Controls.Add(Me.chkDraps)
        Me.GroupBox3.Controls.Add(Me.CboNbAnimaux)
        Me.GroupBox3.Controls.Add(Me.ChkAnimaux)
        Me.GroupBox3.Controls.Add(Me.ChkPersonneSupp)
        Me.GroupBox3.Controls.Add(Me.CboAdultSupp)
        Me.GroupBox3.Controls.Add(Me.CboNbPersonneTaxeSejour)
        Me.GroupBox3.Controls.Add(Me.CboEnfantSupp)
        Me.GroupBox3.Controls.Add(Me.lblNbPersonneTaxeSejour)
        Me.GroupBox3.Controls.Add(Me.ChkTaxeSejour)
        Me.GroupBox3.Controls.Add(Me.lblAdultSupp)
        Me.GroupBox3.Controls.Add(Me.lblEnfantSupp)
        Me.GroupBox3.Controls.Add(Me.txtMontantLoisir)
        Me.GroupBox3.Controls.Add(Me.txtMontantFraisDivers)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtMontantVehicule)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(10, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(797, 278)
        Me.GroupBox3.TabIndex = 349
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tarification spécifique biens immobiliers"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(591, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 392
        Me.Label3.Text = "Matin"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(703, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 391
        Me.Label2.Text = "Soir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(650, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 390
        Me.Label1.Text = "Midi"
        '
        'lblRepasMatin
        '
        Me.lblRepasMatin.AutoSize = True
        Me.lblRepasMatin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepasMatin.Location = New System.Drawing.Point(539, 133)
        Me.lblRepasMatin.Name = "lblRepasMatin"
        Me.lblRepasMatin.Size = New System.Drawing.Size(38, 13)
        Me.lblRepasMatin.TabIndex = 389
        Me.lblRepasMatin.Text = "Repas"
        '
        'CboRepasSoir
        '
        Me.CboRepasSoir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRepasSoir.ListNombreAAfficher = Nothing
        Me.CboRepasSoir.Location = New System.Drawing.Point(693, 129)
        Me.CboRepasSoir.Name = "CboRepasSoir"
        Me.CboRepasSoir.SelectedNombre = 0
        Me.CboRepasSoir.Size = New System.Drawing.Size(49, 22)
        Me.CboRepasSoir.TabIndex = 388
        '
        'CboRepasMidi
        '
        Me.CboRepasMidi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRepasMidi.ListNombreAAfficher = Nothing
        Me.CboRepasMidi.Location = New System.Drawing.Point(638, 129)
        Me.CboRepasMidi.Name = "CboRepasMidi"
        Me.CboRepasMidi.SelectedNombre = 0
        Me.CboRepasMidi.Size = New System.Drawing.Size(49, 22)
        Me.CboRepasMidi.TabIndex = 387
        '
        'CboRepasMatin
        '
        Me.CboRepasMatin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRepasMatin.ListNombreAAfficher = Nothing
        Me.CboRepasMatin.Location = New System.Drawing.Point(583, 129)
        Me.CboRepasMatin.Name = "CboRepasMatin"
        Me.CboRepasMatin.SelectedNombre = 0
        Me.CboRepasMatin.Size = New System.Drawing.Size(49, 22)
        Me.CboRepasMatin.TabIndex = 386
        '
        'ChkOrdinateur
        '
        Me.ChkOrdinateur.AutoSize = True
        Me.ChkOrdinateur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOrdinateur.Location = New System.Drawing.Point(406, 55)
        Me.ChkOrdinateur.Name = "ChkOrdinateur"
        Me.ChkOrdinateur.Size = New System.Drawing.Size(125, 17)
        Me.ChkOrdinateur.TabIndex = 384
        Me.ChkOrdinateur.Text = "Fourniture Ordinateur"
        Me.ChkOrdinateur.UseVisualStyleBackColor = True
        '
        'lblNbAnimaux
        '
        Me.lblNbAnimaux.AutoSize = True
        Me.lblNbAnimaux.Enabled = False
        Me.lblNbAnimaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNbAnimaux.Location = New System.Drawing.Point(212, 133)
        Me.lblNbAnimaux.Name = "lblNbAnimaux"
        Me.lblNbAnimaux.Size = New System.Drawing.Size(61, 13)
        Me.lblNbAnimaux.TabIndex = 383
        Me.lblNbAnimaux.Text = "Animal(aux)"
        '
        'CtrlLabelUniteMonnaie4
        '
        Me.CtrlLabelUniteMonnaie4.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie4.AutoSize = True
        Me.CtrlLabelUniteMonnaie4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie4.Location = New System.Drawing.Point(601, 192)
        Me.CtrlLabelUniteMonnaie4.Name = "CtrlLabelUniteMonnaie4"
        Me.CtrlLabelUniteMonnaie4.Size = New System.Drawing.Size(15, 13)
        Me.CtrlLabelUniteMonnaie4.TabIndex = 382
        Me.CtrlLabelUniteMonnaie4.Visible = False
        '
        'txtMontantTel
        '
        Me.txtMontantTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantTel.Location = New System.Drawing.Point(535, 186)
        Me.txtMontantTel.Name = "txtMontantTel"
        Me.txtMontantTel.Size = New System.Drawing.Size(61, 20)
        Me.txtMontantTel.TabIndex = 381
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(372, 189)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 13)
        Me.Label5.TabIndex = 380
        Me.Label5.Text = "Communications Téléphoniques"
        '
        'CtrlLabelUniteMonnaie3
        '
        Me.CtrlLabelUniteMonnaie3.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie3.AutoSize = True
        Me.CtrlLabelUniteMonnaie3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie3.Location = New System.Drawing.Point(300, 189)
        Me.CtrlLabelUniteMonnaie3.Name = "CtrlLabelUniteMonnaie3"
        Me.CtrlLabelUniteMonnaie3.Size = New System.Drawing.Size(16, 15)
        Me.CtrlLabelUniteMonnaie3.TabIndex = 379
        Me.CtrlLabelUniteMonnaie3.Visible = False
        '
        'CtrlLabelUniteMonnaie2
        '
        Me.CtrlLabelUniteMonnaie2.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie2.AutoSize = True
        Me.CtrlLabelUniteMonnaie2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie2.Location = New System.Drawing.Point(300, 212)
        Me.CtrlLabelUniteMonnaie2.Name = "CtrlLabelUniteMonnaie2"
        Me.CtrlLabelUniteMonnaie2.Size = New System.Drawing.Size(16, 15)
        Me.CtrlLabelUniteMonnaie2.TabIndex = 378
        Me.CtrlLabelUniteMonnaie2.Visible = False
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.AppContext = Nothing
        Me.CtrlLabelUniteMonnaie1.AutoSize = True
        Me.CtrlLabelUniteMonnaie1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(602, 219)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(16, 15)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 377
        Me.CtrlLabelUniteMonnaie1.Visible = False
        '
        'chkLinge
        '
        Me.chkLinge.AutoSize = True
        Me.chkLinge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLinge.Location = New System.Drawing.Point(157, 55)
        Me.chkLinge.Name = "chkLinge"
        Me.chkLinge.Size = New System.Drawing.Size(102, 17)
        Me.chkLinge.TabIndex = 376
        Me.chkLinge.Text = "Fourniture Linge"
        Me.chkLinge.UseVisualStyleBackColor = True
        '
        'ChkHonoraireAgence
        '
        Me.ChkHonoraireAgence.AutoSize = True
        Me.ChkHonoraireAgence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkHonoraireAgence.Location = New System.Drawing.Point(24, 30)
        Me.ChkHonoraireAgence.Name = "ChkHonoraireAgence"
        Me.ChkHonoraireAgence.Size = New System.Drawing.Size(112, 17)
        Me.ChkHonoraireAgence.TabIndex = 375
        Me.ChkHonoraireAgence.Text = "Honoraire Agence"
        Me.ChkHonoraireAgence.UseVisualStyleBackColor = True
        '
        'ChkMenage
        '
        Me.ChkMenage.AutoSize = True
        Me.ChkMenage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMenage.Location = New System.Drawing.Point(406, 30)
        Me.ChkMenage.Name = "ChkMenage"
        Me.ChkMenage.Size = New System.Drawing.Size(110, 17)
        Me.ChkMenage.TabIndex = 373
        Me.ChkMenage.Text = "Ménage journalier"
        Me.ChkMenage.UseVisualStyleBackColor = True
        '
        'ChkWifi
        '
        Me.ChkWifi.AutoSize = True
        Me.ChkWifi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkWifi.Location = New System.Drawing.Point(663, 55)
        Me.ChkWifi.Name = "ChkWifi"
        Me.ChkWifi.Size = New System.Drawing.Size(44, 17)
        Me.ChkWifi.TabIndex = 372
        Me.ChkWifi.Text = "Wifi"
        Me.ChkWifi.UseVisualStyleBackColor = True
        '
        'ChkEau
        '
        Me.ChkEau.AutoSize = True
        Me.ChkEau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEau.Location = New System.Drawing.Point(612, 30)
        Me.ChkEau.Name = "ChkEau"
        Me.ChkEau.Size = New System.Drawing.Size(45, 17)
        Me.ChkEau.TabIndex = 371
        Me.ChkEau.Text = "Eau"
        Me.ChkEau.UseVisualStyleBackColor = True
        '
        'ChkGaz
        '
        Me.ChkGaz.AutoSize = True
        Me.ChkGaz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGaz.Location = New System.Drawing.Point(612, 53)
        Me.ChkGaz.Name = "ChkGaz"
        Me.ChkGaz.Size = New System.Drawing.Size(45, 17)
        Me.ChkGaz.TabIndex = 370
        Me.ChkGaz.Text = "Gaz"
        Me.ChkGaz.UseVisualStyleBackColor = True
        '
        'ChkElectricite
        '
        Me.ChkElectricite.AutoSize = True
        Me.ChkElectricite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkElectricite.Location = New System.Drawing.Point(534, 30)
        Me.ChkElectricite.Name = "ChkElectricite"
        Me.ChkElectricite.Size = New System.Drawing.Size(72, 17)
        Me.ChkElectricite.TabIndex = 369
        Me.ChkElectricite.Text = "Electricité"
        Me.ChkElectricite.UseVisualStyleBackColor = True
        '
        'ChkChauffage
        '
        Me.ChkChauffage.AutoSize = True
        Me.ChkChauffage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkChauffage.Location = New System.Drawing.Point(534, 55)
        Me.ChkChauffage.Name = "ChkChauffage"
        Me.ChkChauffage.Size = New System.Drawing.Size(75, 17)
        Me.ChkChauffage.TabIndex = 368
        Me.ChkChauffage.Text = "Chauffage"
        Me.ChkChauffage.UseVisualStyleBackColor = True
        '
        'ChkNettoyage
        '
        Me.ChkNettoyage.AutoSize = True
        Me.ChkNettoyage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNettoyage.Location = New System.Drawing.Point(157, 30)
        Me.ChkNettoyage.Name = "ChkNettoyage"
        Me.ChkNettoyage.Size = New System.Drawing.Size(120, 17)
        Me.ChkNettoyage.TabIndex = 367
        Me.ChkNettoyage.Text = "Nettoyage fin séjour"
        Me.ChkNettoyage.UseVisualStyleBackColor = True
        '
        'ChkInternet
        '
        Me.ChkInternet.AutoSize = True
        Me.ChkInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkInternet.Location = New System.Drawing.Point(663, 30)
        Me.ChkInternet.Name = "ChkInternet"
        Me.ChkInternet.Size = New System.Drawing.Size(95, 17)
        Me.ChkInternet.TabIndex = 366
        Me.ChkInternet.Text = "Accès Internet"
        Me.ChkInternet.UseVisualStyleBackColor = True
        '
        'ChkVaisselle
        '
        Me.ChkVaisselle.AutoSize = True
        Me.ChkVaisselle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVaisselle.Location = New System.Drawing.Point(283, 30)
        Me.ChkVaisselle.Name = "ChkVaisselle"
        Me.ChkVaisselle.Size = New System.Drawing.Size(117, 17)
        Me.ChkVaisselle.TabIndex = 365
        Me.ChkVaisselle.Text = "Fourniture Vaisselle"
        Me.ChkVaisselle.UseVisualStyleBackColor = True
        '
        'chkDraps
        '
        Me.chkDraps.AutoSize = True
        Me.chkDraps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDraps.Location = New System.Drawing.Point(283, 55)
        Me.chkDraps.Name = "chkDraps"
        Me.chkDraps.Size = New System.Drawing.Size(104, 17)
        Me.chkDraps.TabIndex = 363
        Me.chkDraps.Text = "Fourniture Draps"
        Me.chkDraps.UseVisualStyleBackColor = True
        '
        'CboNbAnimaux
        '
        Me.CboNbAnimaux.Enabled = False
        Me.CboNbAnimaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNbAnimaux.ListNombreAAfficher = Nothing
        Me.CboNbAnimaux.Location = New System.Drawing.Point(157, 129)
        Me.CboNbAnimaux.Name = "CboNbAnimaux"
        Me.CboNbAnimaux.SelectedNombre = 0
        Me.CboNbAnimaux.Size = New System.Drawing.Size(49, 22)
        Me.CboNbAnimaux.TabIndex = 362
        '
        'ChkAnimaux
        '
        Me.ChkAnimaux.AutoSize = True
        Me.ChkAnimaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAnimaux.Location = New System.Drawing.Point(157, 107)
        Me.ChkAnimaux.Name = "ChkAnimaux"
        Me.ChkAnimaux.Size = New System.Drawing.Size(57, 17)
        Me.ChkAnimaux.TabIndex = 361
        Me.ChkAnimaux.Text = "Animal"
        Me.ChkAnimaux.UseVisualStyleBackColor = True
        '
        'ChkPersonneSupp
        '
        Me.ChkPersonneSupp.AutoSize = True
        Me.ChkPersonneSupp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPersonneSupp.Location = New System.Drawing.Point(300, 107)
        Me.ChkPersonneSupp.Name = "ChkPersonneSupp"
        Me.ChkPersonneSupp.Size = New System.Drawing.Size(155, 17)
        Me.ChkPersonneSupp.TabIndex = 360
        Me.ChkPersonneSupp.Text = "Personnes supplémentaires"
        Me.ChkPersonneSupp.UseVisualStyleBackColor = True
        '
        'CboAdultSupp
        '
        Me.CboAdultSupp.Enabled = False
        Me.CboAdultSupp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAdultSupp.ListNombreAAfficher = Nothing
        Me.CboAdultSupp.Location = New System.Drawing.Point(300, 129)
        Me.CboAdultSupp.Name = "CboAdultSupp"
        Me.CboAdultSupp.SelectedNombre = 0
        Me.CboAdultSupp.Size = New System.Drawing.Size(49, 22)
        Me.CboAdultSupp.TabIndex = 357
        '
        'CboNbPersonneTaxeSejour
        '
        Me.CboNbPersonneTaxeSejour.Enabled = False
        Me.CboNbPersonneTaxeSejour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNbPersonneTaxeSejour.ListNombreAAfficher = Nothing
        Me.CboNbPersonneTaxeSejour.Location = New System.Drawing.Point(24, 129)
        Me.CboNbPersonneTaxeSejour.Name = "CboNbPersonneTaxeSejour"
        Me.CboNbPersonneTaxeSejour.SelectedNombre = 0
        Me.CboNbPersonneTaxeSejour.Size = New System.Drawing.Size(49, 22)
        Me.CboNbPersonneTaxeSejour.TabIndex = 41
        '
        'CboEnfantSupp
        '
        Me.CboEnfantSupp.Enabled = False
        Me.CboEnfantSupp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboEnfantSupp.ListNombreAAfficher = Nothing
        Me.CboEnfantSupp.Location = New System.Drawing.Point(409, 129)
        Me.CboEnfantSupp.Name = "CboEnfantSupp"
        Me.CboEnfantSupp.SelectedNombre = 0
        Me.CboEnfantSupp.Size = New System.Drawing.Size(49, 22)
        Me.CboEnfantSupp.TabIndex = 356
        '
        'lblAdultSupp
        '
        Me.lblAdultSupp.AutoSize = True
        Me.lblAdultSupp.Enabled = False
        Me.lblAdultSupp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdultSupp.Location = New System.Drawing.Point(355, 133)
        Me.lblAdultSupp.Name = "lblAdultSupp"
        Me.lblAdultSupp.Size = New System.Drawing.Size(48, 13)
        Me.lblAdultSupp.TabIndex = 353
        Me.lblAdultSupp.Text = "Adulte(s)"
        '
        'lblEnfantSupp
        '
        Me.lblEnfantSupp.AutoSize = True
        Me.lblEnfantSupp.Enabled = False
        Me.lblEnfantSupp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnfantSupp.Location = New System.Drawing.Point(464, 133)
        Me.lblEnfantSupp.Name = "lblEnfantSupp"
        Me.lblEnfantSupp.Size = New System.Drawing.Size(49, 13)
        Me.lblEnfantSupp.TabIndex = 352
        Me.lblEnfantSupp.Text = "Enfant(s)"
        '
        'txtMontantLoisir
        '
        Me.txtMontantLoisir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantLoisir.Location = New System.Drawing.Point(233, 209)
        Me.txtMontantLoisir.Name = "txtMontantLoisir"
        Me.txtMontantLoisir.Size = New System.Drawing.Size(61, 20)
        Me.txtMontantLoisir.TabIndex = 351
        '
        'txtMontantFraisDivers
        '
        Me.txtMontantFraisDivers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantFraisDivers.Location = New System.Drawing.Point(535, 212)
        Me.txtMontantFraisDivers.Name = "txtMontantFraisDivers"
        Me.txtMontantFraisDivers.Size = New System.Drawing.Size(61, 20)
        Me.txtMontantFraisDivers.TabIndex = 349
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(384, 215)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(145, 13)
        Me.Label17.TabIndex = 350
        Me.Label17.Text = "Frais complémentaires divers "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(21, 212)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(206, 13)
        Me.Label13.TabIndex = 348
        Me.Label13.Text = "Loisirs Payants (Excursion,visite guidée,...)"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlTarificationSpecifBienImmo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.GroupBox3)
        Me.MinimumSize = New System.Drawing.Size(478, 300)
        Me.Name = "CtrlTarificationSpecifBienImmo"
        Me.Size = New System.Drawing.Size(813, 300)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChkTaxeSejour As System.Windows.Forms.CheckBox
    Friend WithEvents lblNbPersonneTaxeSejour As System.Windows.Forms.Label
    Friend WithEvents CboNbPersonneTaxeSejour As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents txtMontantVehicule As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMontantLoisir As System.Windows.Forms.TextBox
    Friend WithEvents txtMontantFraisDivers As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboAdultSupp As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboEnfantSupp As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents lblAdultSupp As System.Windows.Forms.Label
    Friend WithEvents lblEnfantSupp As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkPersonneSupp As System.Windows.Forms.CheckBox
    Friend WithEvents CboNbAnimaux As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents ChkAnimaux As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHonoraireAgence As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMenage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkWifi As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEau As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGaz As System.Windows.Forms.CheckBox
    Friend WithEvents ChkElectricite As System.Windows.Forms.CheckBox
    Friend WithEvents ChkChauffage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNettoyage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkInternet As System.Windows.Forms.CheckBox
    Friend WithEvents ChkVaisselle As System.Windows.Forms.CheckBox
    Friend WithEvents chkDraps As System.Windows.Forms.CheckBox
    Friend WithEvents chkLinge As System.Windows.Forms.CheckBox
    Friend WithEvents txtMontantTel As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblNbAnimaux As System.Windows.Forms.Label
    Friend WithEvents ChkOrdinateur As System.Windows.Forms.CheckBox
    Friend WithEvents lblRepasMatin As System.Windows.Forms.Label
    Friend WithEvents CboRepasSoir As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboRepasMidi As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboRepasMatin As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CtrlLabelUniteMonnaie4 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie3 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie2 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie1 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
