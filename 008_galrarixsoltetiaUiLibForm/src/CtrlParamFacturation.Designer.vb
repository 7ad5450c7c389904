<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlParamFacturation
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlParamFacturation))
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblvpro = New System.Windows.Forms.Label()
		Me.txtNbJourMois = New System.Windows.Forms.TextBox()
		Me.chkArrondirQtyUnit = New System.Windows.Forms.CheckBox()
		Me.txtPourcentAssurance = New System.Windows.Forms.TextBox()
		Me.txtNbHeureParJour = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtNbJourSemaine = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.lblvpro2 = New System.Windows.Forms.Label()
		Me.txtLibelleTarif3 = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.txtLibelleTarif2 = New System.Windows.Forms.TextBox()
		Me.txtLibelleTarif1 = New System.Windows.Forms.TextBox()
		Me.GroupBoxLogoContratLoc = New System.Windows.Forms.GroupBox()
		Me.btnConditionGeneral = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtCheminLogo = New System.Windows.Forms.TextBox()
		Me.txtCheminCondition = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.BtnLogo = New System.Windows.Forms.Button()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ChkModifCGetLogo = New System.Windows.Forms.CheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.ChkLimitA2Decimal = New System.Windows.Forms.CheckBox()
		Me.btnExerciceComptable = New System.Windows.Forms.Button()
		Me.ChkAutoriseModifFactIntegree = New System.Windows.Forms.CheckBox()
		Me.ChkAutoriseSuppFactIntegree = New System.Windows.Forms.CheckBox()
		Me.ChkAutoriseSuppFactEditee = New System.Windows.Forms.CheckBox()
		Me.ChkAutoriseModifFactEditee = New System.Windows.Forms.CheckBox()
		Me.btnJoursFeries = New System.Windows.Forms.Button()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.txtCompteurProformaPrefixe = New System.Windows.Forms.TextBox()
		Me.txtCompteurTaille = New System.Windows.Forms.TextBox()
		Me.txtCompteurFacPrefixe = New System.Windows.Forms.TextBox()
		Me.txtCompteurFactureProd = New System.Windows.Forms.TextBox()
		Me.txtCompteurFactureProforma = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.chkUseNumFactAuto = New System.Windows.Forms.CheckBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.txtTextPiedFacture = New System.Windows.Forms.TextBox()
		Me.txtTextMentionLegale = New System.Windows.Forms.TextBox()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.cboDevise1 = New galrarix.soltetia.UiLibForm.CboDevise()
		Me.btnArticles = New System.Windows.Forms.Button()
		Me.btnFamilleColmptable = New System.Windows.Forms.Button()
		Me.btnJournaux = New System.Windows.Forms.Button()
		Me.btnCompteComptable = New System.Windows.Forms.Button()
		Me.btnEcritureComptable = New System.Windows.Forms.Button()
		Me.btnTauxTVA = New System.Windows.Forms.Button()
		Me.btnModeReglement = New System.Windows.Forms.Button()
		Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.GroupBoxLogoContratLoc.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(6, 116)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(150, 13)
		Me.Label6.TabIndex = 27
		Me.Label6.Text = "Taux Assurance location en %"
		'
		'lblvpro
		'
		Me.lblvpro.AutoSize = True
		Me.lblvpro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblvpro.ForeColor = System.Drawing.Color.Red
		Me.lblvpro.Location = New System.Drawing.Point(90, 196)
		Me.lblvpro.Name = "lblvpro"
		Me.lblvpro.Size = New System.Drawing.Size(124, 13)
		Me.lblvpro.TabIndex = 31
		Me.lblvpro.Text = "* version pro uniquement"
		'
		'txtNbJourMois
		'
		Me.txtNbJourMois.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNbJourMois.Location = New System.Drawing.Point(219, 87)
		Me.txtNbJourMois.Name = "txtNbJourMois"
		Me.txtNbJourMois.Size = New System.Drawing.Size(53, 20)
		Me.txtNbJourMois.TabIndex = 24
		'
		'chkArrondirQtyUnit
		'
		Me.chkArrondirQtyUnit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkArrondirQtyUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkArrondirQtyUnit.Location = New System.Drawing.Point(9, 141)
		Me.chkArrondirQtyUnit.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.chkArrondirQtyUnit.Name = "chkArrondirQtyUnit"
		Me.chkArrondirQtyUnit.Size = New System.Drawing.Size(258, 20)
		Me.chkArrondirQtyUnit.TabIndex = 25
		Me.chkArrondirQtyUnit.Text = "Arrondir la quantité à l'entier supérieur"
		Me.chkArrondirQtyUnit.UseVisualStyleBackColor = True
		'
		'txtPourcentAssurance
		'
		Me.txtPourcentAssurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPourcentAssurance.Location = New System.Drawing.Point(219, 114)
		Me.txtPourcentAssurance.Name = "txtPourcentAssurance"
		Me.txtPourcentAssurance.Size = New System.Drawing.Size(53, 20)
		Me.txtPourcentAssurance.TabIndex = 26
		'
		'txtNbHeureParJour
		'
		Me.txtNbHeureParJour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNbHeureParJour.Location = New System.Drawing.Point(219, 35)
		Me.txtNbHeureParJour.Name = "txtNbHeureParJour"
		Me.txtNbHeureParJour.Size = New System.Drawing.Size(53, 20)
		Me.txtNbHeureParJour.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(6, 38)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(157, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Nb Heures max facturer par jour"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(6, 64)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(170, 13)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Nb Jours max facturer par semaine"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(6, 90)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(161, 13)
		Me.Label2.TabIndex = 23
		Me.Label2.Text = "Nb Jours max à facturer par mois"
		'
		'txtNbJourSemaine
		'
		Me.txtNbJourSemaine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNbJourSemaine.Location = New System.Drawing.Point(219, 62)
		Me.txtNbJourSemaine.Name = "txtNbJourSemaine"
		Me.txtNbJourSemaine.Size = New System.Drawing.Size(53, 20)
		Me.txtNbJourSemaine.TabIndex = 1
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(6, 196)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(40, 13)
		Me.Label9.TabIndex = 29
		Me.Label9.Text = "Devise"
		'
		'lblvpro2
		'
		Me.lblvpro2.AutoSize = True
		Me.lblvpro2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblvpro2.ForeColor = System.Drawing.Color.Red
		Me.lblvpro2.Location = New System.Drawing.Point(25, 62)
		Me.lblvpro2.Name = "lblvpro2"
		Me.lblvpro2.Size = New System.Drawing.Size(124, 13)
		Me.lblvpro2.TabIndex = 38
		Me.lblvpro2.Text = "* version pro uniquement"
		'
		'txtLibelleTarif3
		'
		Me.txtLibelleTarif3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLibelleTarif3.Location = New System.Drawing.Point(80, 75)
		Me.txtLibelleTarif3.MaxLength = 11
		Me.txtLibelleTarif3.Name = "txtLibelleTarif3"
		Me.txtLibelleTarif3.Size = New System.Drawing.Size(111, 20)
		Me.txtLibelleTarif3.TabIndex = 37
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Location = New System.Drawing.Point(25, 54)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(37, 13)
		Me.Label10.TabIndex = 33
		Me.Label10.Text = "Tarif 2"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(25, 28)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(37, 13)
		Me.Label7.TabIndex = 32
		Me.Label7.Text = "Tarif 1"
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.Location = New System.Drawing.Point(25, 80)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(37, 13)
		Me.Label11.TabIndex = 34
		Me.Label11.Text = "Tarif 3"
		'
		'txtLibelleTarif2
		'
		Me.txtLibelleTarif2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLibelleTarif2.Location = New System.Drawing.Point(80, 51)
		Me.txtLibelleTarif2.MaxLength = 11
		Me.txtLibelleTarif2.Name = "txtLibelleTarif2"
		Me.txtLibelleTarif2.Size = New System.Drawing.Size(111, 20)
		Me.txtLibelleTarif2.TabIndex = 36
		'
		'txtLibelleTarif1
		'
		Me.txtLibelleTarif1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtLibelleTarif1.Location = New System.Drawing.Point(80, 25)
		Me.txtLibelleTarif1.MaxLength = 11
		Me.txtLibelleTarif1.Name = "txtLibelleTarif1"
		Me.txtLibelleTarif1.Size = New System.Drawing.Size(111, 20)
		Me.txtLibelleTarif1.TabIndex = 35
		'
		'GroupBoxLogoContratLoc
		'
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.btnConditionGeneral)
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.Label5)
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.txtCheminLogo)
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.txtCheminCondition)
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.Label4)
		Me.GroupBoxLogoContratLoc.Controls.Add(Me.BtnLogo)
		Me.GroupBoxLogoContratLoc.Enabled = False
		Me.GroupBoxLogoContratLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBoxLogoContratLoc.Location = New System.Drawing.Point(29, 373)
		Me.GroupBoxLogoContratLoc.Name = "GroupBoxLogoContratLoc"
		Me.GroupBoxLogoContratLoc.Size = New System.Drawing.Size(718, 107)
		Me.GroupBoxLogoContratLoc.TabIndex = 23
		Me.GroupBoxLogoContratLoc.TabStop = False
		Me.GroupBoxLogoContratLoc.Text = "Logo / Conditions Générales"
		'
		'btnConditionGeneral
		'
		Me.btnConditionGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnConditionGeneral.Location = New System.Drawing.Point(617, 64)
		Me.btnConditionGeneral.Name = "btnConditionGeneral"
		Me.btnConditionGeneral.Size = New System.Drawing.Size(75, 23)
		Me.btnConditionGeneral.TabIndex = 6
		Me.btnConditionGeneral.Text = "Parcourir"
		Me.btnConditionGeneral.UseVisualStyleBackColor = True
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(25, 32)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(34, 13)
		Me.Label5.TabIndex = 4
		Me.Label5.Text = "Logo "
		'
		'txtCheminLogo
		'
		Me.txtCheminLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCheminLogo.Location = New System.Drawing.Point(139, 30)
		Me.txtCheminLogo.Name = "txtCheminLogo"
		Me.txtCheminLogo.Size = New System.Drawing.Size(472, 20)
		Me.txtCheminLogo.TabIndex = 3
		'
		'txtCheminCondition
		'
		Me.txtCheminCondition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCheminCondition.Location = New System.Drawing.Point(139, 65)
		Me.txtCheminCondition.Name = "txtCheminCondition"
		Me.txtCheminCondition.Size = New System.Drawing.Size(472, 20)
		Me.txtCheminCondition.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(19, 65)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(108, 42)
		Me.Label4.TabIndex = 1
		Me.Label4.Text = "Conditions Générales ( format .jpg ou .png )"
		'
		'BtnLogo
		'
		Me.BtnLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BtnLogo.Location = New System.Drawing.Point(617, 28)
		Me.BtnLogo.Name = "BtnLogo"
		Me.BtnLogo.Size = New System.Drawing.Size(75, 23)
		Me.BtnLogo.TabIndex = 4
		Me.BtnLogo.Text = "Parcourir"
		Me.BtnLogo.UseVisualStyleBackColor = True
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'ChkModifCGetLogo
		'
		Me.ChkModifCGetLogo.AutoSize = True
		Me.ChkModifCGetLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkModifCGetLogo.Location = New System.Drawing.Point(9, 345)
		Me.ChkModifCGetLogo.Name = "ChkModifCGetLogo"
		Me.ChkModifCGetLogo.Size = New System.Drawing.Size(149, 17)
		Me.ChkModifCGetLogo.TabIndex = 40
		Me.ChkModifCGetLogo.Text = "Modifier le logo ou les CG."
		Me.ChkModifCGetLogo.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.ChkLimitA2Decimal)
		Me.GroupBox1.Controls.Add(Me.btnExerciceComptable)
		Me.GroupBox1.Controls.Add(Me.ChkAutoriseModifFactIntegree)
		Me.GroupBox1.Controls.Add(Me.ChkAutoriseSuppFactIntegree)
		Me.GroupBox1.Controls.Add(Me.ChkAutoriseSuppFactEditee)
		Me.GroupBox1.Controls.Add(Me.ChkAutoriseModifFactEditee)
		Me.GroupBox1.Controls.Add(Me.btnJoursFeries)
		Me.GroupBox1.Controls.Add(Me.GroupBox4)
		Me.GroupBox1.Controls.Add(Me.GroupBox3)
		Me.GroupBox1.Controls.Add(Me.lblvpro)
		Me.GroupBox1.Controls.Add(Me.Label6)
		Me.GroupBox1.Controls.Add(Me.Label9)
		Me.GroupBox1.Controls.Add(Me.GroupBoxLogoContratLoc)
		Me.GroupBox1.Controls.Add(Me.cboDevise1)
		Me.GroupBox1.Controls.Add(Me.chkArrondirQtyUnit)
		Me.GroupBox1.Controls.Add(Me.btnArticles)
		Me.GroupBox1.Controls.Add(Me.ChkModifCGetLogo)
		Me.GroupBox1.Controls.Add(Me.btnFamilleColmptable)
		Me.GroupBox1.Controls.Add(Me.btnJournaux)
		Me.GroupBox1.Controls.Add(Me.txtPourcentAssurance)
		Me.GroupBox1.Controls.Add(Me.btnCompteComptable)
		Me.GroupBox1.Controls.Add(Me.txtNbJourMois)
		Me.GroupBox1.Controls.Add(Me.btnEcritureComptable)
		Me.GroupBox1.Controls.Add(Me.btnTauxTVA)
		Me.GroupBox1.Controls.Add(Me.btnModeReglement)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.txtNbHeureParJour)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.txtNbJourSemaine)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(10, 12)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(985, 480)
		Me.GroupBox1.TabIndex = 52
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Contrat Location / Facture / Comptabilité"
		'
		'ChkLimitA2Decimal
		'
		Me.ChkLimitA2Decimal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkLimitA2Decimal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkLimitA2Decimal.Location = New System.Drawing.Point(9, 167)
		Me.ChkLimitA2Decimal.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.ChkLimitA2Decimal.Name = "ChkLimitA2Decimal"
		Me.ChkLimitA2Decimal.Size = New System.Drawing.Size(258, 20)
		Me.ChkLimitA2Decimal.TabIndex = 69
		Me.ChkLimitA2Decimal.Text = "Limiter facturation à 2 décimales"
		Me.ChkLimitA2Decimal.UseVisualStyleBackColor = True
		'
		'btnExerciceComptable
		'
		Me.btnExerciceComptable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnExerciceComptable.Location = New System.Drawing.Point(835, 242)
		Me.btnExerciceComptable.Name = "btnExerciceComptable"
		Me.btnExerciceComptable.Size = New System.Drawing.Size(144, 26)
		Me.btnExerciceComptable.TabIndex = 68
		Me.btnExerciceComptable.Text = "Exercices Comptables"
		Me.btnExerciceComptable.UseVisualStyleBackColor = True
		'
		'ChkAutoriseModifFactIntegree
		'
		Me.ChkAutoriseModifFactIntegree.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoriseModifFactIntegree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoriseModifFactIntegree.Location = New System.Drawing.Point(9, 280)
		Me.ChkAutoriseModifFactIntegree.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.ChkAutoriseModifFactIntegree.Name = "ChkAutoriseModifFactIntegree"
		Me.ChkAutoriseModifFactIntegree.Size = New System.Drawing.Size(258, 20)
		Me.ChkAutoriseModifFactIntegree.TabIndex = 67
		Me.ChkAutoriseModifFactIntegree.Text = "Autorisé modification facture intégrée"
		Me.ChkAutoriseModifFactIntegree.UseVisualStyleBackColor = True
		'
		'ChkAutoriseSuppFactIntegree
		'
		Me.ChkAutoriseSuppFactIntegree.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoriseSuppFactIntegree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoriseSuppFactIntegree.Location = New System.Drawing.Point(9, 306)
		Me.ChkAutoriseSuppFactIntegree.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.ChkAutoriseSuppFactIntegree.Name = "ChkAutoriseSuppFactIntegree"
		Me.ChkAutoriseSuppFactIntegree.Size = New System.Drawing.Size(258, 20)
		Me.ChkAutoriseSuppFactIntegree.TabIndex = 66
		Me.ChkAutoriseSuppFactIntegree.Text = "Autorisé suppression facture intégrée"
		Me.ChkAutoriseSuppFactIntegree.UseVisualStyleBackColor = True
		'
		'ChkAutoriseSuppFactEditee
		'
		Me.ChkAutoriseSuppFactEditee.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoriseSuppFactEditee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoriseSuppFactEditee.Location = New System.Drawing.Point(9, 254)
		Me.ChkAutoriseSuppFactEditee.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.ChkAutoriseSuppFactEditee.Name = "ChkAutoriseSuppFactEditee"
		Me.ChkAutoriseSuppFactEditee.Size = New System.Drawing.Size(258, 20)
		Me.ChkAutoriseSuppFactEditee.TabIndex = 64
		Me.ChkAutoriseSuppFactEditee.Text = "Autorisé suppression facture éditée"
		Me.ChkAutoriseSuppFactEditee.UseVisualStyleBackColor = True
		'
		'ChkAutoriseModifFactEditee
		'
		Me.ChkAutoriseModifFactEditee.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoriseModifFactEditee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoriseModifFactEditee.Location = New System.Drawing.Point(9, 228)
		Me.ChkAutoriseModifFactEditee.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.ChkAutoriseModifFactEditee.Name = "ChkAutoriseModifFactEditee"
		Me.ChkAutoriseModifFactEditee.Size = New System.Drawing.Size(258, 20)
		Me.ChkAutoriseModifFactEditee.TabIndex = 63
		Me.ChkAutoriseModifFactEditee.Text = "Autorisé modification facture éditée"
		Me.ChkAutoriseModifFactEditee.UseVisualStyleBackColor = True
		'
		'btnJoursFeries
		'
		Me.btnJoursFeries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnJoursFeries.Location = New System.Drawing.Point(835, 274)
		Me.btnJoursFeries.Name = "btnJoursFeries"
		Me.btnJoursFeries.Size = New System.Drawing.Size(144, 26)
		Me.btnJoursFeries.TabIndex = 62
		Me.btnJoursFeries.Text = "Jours Fériés"
		Me.btnJoursFeries.UseVisualStyleBackColor = True
		'
		'GroupBox4
		'
		Me.GroupBox4.BackColor = System.Drawing.Color.Tan
		Me.GroupBox4.Controls.Add(Me.GroupBox2)
		Me.GroupBox4.Controls.Add(Me.txtTextPiedFacture)
		Me.GroupBox4.Controls.Add(Me.txtTextMentionLegale)
		Me.GroupBox4.Controls.Add(Me.Label17)
		Me.GroupBox4.Controls.Add(Me.Label16)
		Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox4.Location = New System.Drawing.Point(288, 19)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(536, 343)
		Me.GroupBox4.TabIndex = 61
		Me.GroupBox4.TabStop = False
		Me.GroupBox4.Text = "Factures"
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox2.Controls.Add(Me.txtCompteurProformaPrefixe)
		Me.GroupBox2.Controls.Add(Me.txtCompteurTaille)
		Me.GroupBox2.Controls.Add(Me.txtCompteurFacPrefixe)
		Me.GroupBox2.Controls.Add(Me.txtCompteurFactureProd)
		Me.GroupBox2.Controls.Add(Me.txtCompteurFactureProforma)
		Me.GroupBox2.Controls.Add(Me.Label13)
		Me.GroupBox2.Controls.Add(Me.Label15)
		Me.GroupBox2.Controls.Add(Me.chkUseNumFactAuto)
		Me.GroupBox2.Controls.Add(Me.Label8)
		Me.GroupBox2.Controls.Add(Me.Label12)
		Me.GroupBox2.Controls.Add(Me.Label14)
		Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(510, 114)
		Me.GroupBox2.TabIndex = 52
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Compteur Facture"
		'
		'txtCompteurProformaPrefixe
		'
		Me.txtCompteurProformaPrefixe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCompteurProformaPrefixe.Location = New System.Drawing.Point(420, 74)
		Me.txtCompteurProformaPrefixe.MaxLength = 10
		Me.txtCompteurProformaPrefixe.Name = "txtCompteurProformaPrefixe"
		Me.txtCompteurProformaPrefixe.Size = New System.Drawing.Size(84, 20)
		Me.txtCompteurProformaPrefixe.TabIndex = 48
		Me.txtCompteurProformaPrefixe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtCompteurTaille
		'
		Me.txtCompteurTaille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCompteurTaille.Location = New System.Drawing.Point(197, 47)
		Me.txtCompteurTaille.MaxLength = 2
		Me.txtCompteurTaille.Name = "txtCompteurTaille"
		Me.txtCompteurTaille.Size = New System.Drawing.Size(38, 20)
		Me.txtCompteurTaille.TabIndex = 50
		Me.txtCompteurTaille.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtCompteurFacPrefixe
		'
		Me.txtCompteurFacPrefixe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCompteurFacPrefixe.Location = New System.Drawing.Point(420, 49)
		Me.txtCompteurFacPrefixe.MaxLength = 10
		Me.txtCompteurFacPrefixe.Name = "txtCompteurFacPrefixe"
		Me.txtCompteurFacPrefixe.Size = New System.Drawing.Size(84, 20)
		Me.txtCompteurFacPrefixe.TabIndex = 47
		Me.txtCompteurFacPrefixe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtCompteurFactureProd
		'
		Me.txtCompteurFactureProd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCompteurFactureProd.Location = New System.Drawing.Point(164, 74)
		Me.txtCompteurFactureProd.MaxLength = 10
		Me.txtCompteurFactureProd.Name = "txtCompteurFactureProd"
		Me.txtCompteurFactureProd.Size = New System.Drawing.Size(71, 20)
		Me.txtCompteurFactureProd.TabIndex = 44
		Me.txtCompteurFactureProd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtCompteurFactureProforma
		'
		Me.txtCompteurFactureProforma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCompteurFactureProforma.Location = New System.Drawing.Point(420, 25)
		Me.txtCompteurFactureProforma.MaxLength = 10
		Me.txtCompteurFactureProforma.Name = "txtCompteurFactureProforma"
		Me.txtCompteurFactureProforma.Size = New System.Drawing.Size(84, 20)
		Me.txtCompteurFactureProforma.TabIndex = 45
		Me.txtCompteurFactureProforma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(249, 78)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(132, 13)
		Me.Label13.TabIndex = 53
		Me.Label13.Text = "Préfixe Compteur Proforma"
		'
		'Label15
		'
		Me.Label15.AutoSize = True
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(12, 52)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(118, 13)
		Me.Label15.TabIndex = 52
		Me.Label15.Text = "Nb Caractère Compteur"
		'
		'chkUseNumFactAuto
		'
		Me.chkUseNumFactAuto.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkUseNumFactAuto.Checked = True
		Me.chkUseNumFactAuto.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkUseNumFactAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkUseNumFactAuto.Location = New System.Drawing.Point(11, 22)
		Me.chkUseNumFactAuto.Name = "chkUseNumFactAuto"
		Me.chkUseNumFactAuto.Size = New System.Drawing.Size(224, 24)
		Me.chkUseNumFactAuto.TabIndex = 51
		Me.chkUseNumFactAuto.Text = "Incrémentation automatique"
		Me.chkUseNumFactAuto.UseVisualStyleBackColor = True
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(13, 78)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(120, 13)
		Me.Label8.TabIndex = 39
		Me.Label8.Text = "Valeur compteur facture"
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(249, 28)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(128, 13)
		Me.Label12.TabIndex = 40
		Me.Label12.Text = "Valeur compteur proforma"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(249, 52)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(87, 13)
		Me.Label14.TabIndex = 42
		Me.Label14.Text = "Préfixe Compteur"
		'
		'txtTextPiedFacture
		'
		Me.txtTextPiedFacture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTextPiedFacture.Location = New System.Drawing.Point(16, 260)
		Me.txtTextPiedFacture.Multiline = True
		Me.txtTextPiedFacture.Name = "txtTextPiedFacture"
		Me.txtTextPiedFacture.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtTextPiedFacture.Size = New System.Drawing.Size(510, 76)
		Me.txtTextPiedFacture.TabIndex = 3
		Me.txtTextPiedFacture.Text = resources.GetString("txtTextPiedFacture.Text")
		'
		'txtTextMentionLegale
		'
		Me.txtTextMentionLegale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTextMentionLegale.Location = New System.Drawing.Point(16, 166)
		Me.txtTextMentionLegale.Multiline = True
		Me.txtTextMentionLegale.Name = "txtTextMentionLegale"
		Me.txtTextMentionLegale.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtTextMentionLegale.Size = New System.Drawing.Size(510, 72)
		Me.txtTextMentionLegale.TabIndex = 2
		Me.txtTextMentionLegale.Text = "En votre aimable règlement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Net sans escompte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
	"Pénalités de retard : 1% par mois de retard" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Indemnité forfaitaire pour frais de recouvrement 40 Eur"
		'
		'Label17
		'
		Me.Label17.AutoSize = True
		Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Location = New System.Drawing.Point(13, 150)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(120, 13)
		Me.Label17.TabIndex = 1
		Me.Label17.Text = "Texte Mentions Légales"
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Location = New System.Drawing.Point(13, 244)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(112, 13)
		Me.Label16.TabIndex = 0
		Me.Label16.Text = "Texte Pied de Facture"
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.Color.AliceBlue
		Me.GroupBox3.Controls.Add(Me.lblvpro2)
		Me.GroupBox3.Controls.Add(Me.Label7)
		Me.GroupBox3.Controls.Add(Me.Label10)
		Me.GroupBox3.Controls.Add(Me.txtLibelleTarif3)
		Me.GroupBox3.Controls.Add(Me.Label11)
		Me.GroupBox3.Controls.Add(Me.txtLibelleTarif1)
		Me.GroupBox3.Controls.Add(Me.txtLibelleTarif2)
		Me.GroupBox3.Location = New System.Drawing.Point(764, 371)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(213, 107)
		Me.GroupBox3.TabIndex = 60
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Libellés Tarifs"
		'
		'cboDevise1
		'
		Me.cboDevise1.AutoSize = True
		Me.cboDevise1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboDevise1.Location = New System.Drawing.Point(138, 196)
		Me.cboDevise1.Name = "cboDevise1"
		Me.cboDevise1.ShowElementAucun = True
		Me.cboDevise1.Size = New System.Drawing.Size(129, 21)
		Me.cboDevise1.TabIndex = 30
		'
		'btnArticles
		'
		Me.btnArticles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnArticles.Location = New System.Drawing.Point(835, 178)
		Me.btnArticles.Name = "btnArticles"
		Me.btnArticles.Size = New System.Drawing.Size(144, 26)
		Me.btnArticles.TabIndex = 58
		Me.btnArticles.Text = "Articles Comptables"
		Me.btnArticles.UseVisualStyleBackColor = True
		'
		'btnFamilleColmptable
		'
		Me.btnFamilleColmptable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnFamilleColmptable.Location = New System.Drawing.Point(835, 146)
		Me.btnFamilleColmptable.Name = "btnFamilleColmptable"
		Me.btnFamilleColmptable.Size = New System.Drawing.Size(144, 26)
		Me.btnFamilleColmptable.TabIndex = 57
		Me.btnFamilleColmptable.Text = "Familles Comptables"
		Me.btnFamilleColmptable.UseVisualStyleBackColor = True
		'
		'btnJournaux
		'
		Me.btnJournaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnJournaux.Location = New System.Drawing.Point(835, 83)
		Me.btnJournaux.Name = "btnJournaux"
		Me.btnJournaux.Size = New System.Drawing.Size(144, 26)
		Me.btnJournaux.TabIndex = 56
		Me.btnJournaux.Text = "Journaux comptables"
		Me.btnJournaux.UseVisualStyleBackColor = True
		'
		'btnCompteComptable
		'
		Me.btnCompteComptable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCompteComptable.Location = New System.Drawing.Point(835, 19)
		Me.btnCompteComptable.Name = "btnCompteComptable"
		Me.btnCompteComptable.Size = New System.Drawing.Size(144, 26)
		Me.btnCompteComptable.TabIndex = 55
		Me.btnCompteComptable.Text = "Comptes Comptables"
		Me.btnCompteComptable.UseVisualStyleBackColor = True
		'
		'btnEcritureComptable
		'
		Me.btnEcritureComptable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnEcritureComptable.Location = New System.Drawing.Point(835, 210)
		Me.btnEcritureComptable.Name = "btnEcritureComptable"
		Me.btnEcritureComptable.Size = New System.Drawing.Size(144, 26)
		Me.btnEcritureComptable.TabIndex = 54
		Me.btnEcritureComptable.Text = "Ecritures comptables"
		Me.btnEcritureComptable.UseVisualStyleBackColor = True
		'
		'btnTauxTVA
		'
		Me.btnTauxTVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnTauxTVA.Location = New System.Drawing.Point(835, 51)
		Me.btnTauxTVA.Name = "btnTauxTVA"
		Me.btnTauxTVA.Size = New System.Drawing.Size(144, 26)
		Me.btnTauxTVA.TabIndex = 53
		Me.btnTauxTVA.Text = "Taux TVA"
		Me.btnTauxTVA.UseVisualStyleBackColor = True
		'
		'btnModeReglement
		'
		Me.btnModeReglement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnModeReglement.Location = New System.Drawing.Point(835, 114)
		Me.btnModeReglement.Name = "btnModeReglement"
		Me.btnModeReglement.Size = New System.Drawing.Size(144, 26)
		Me.btnModeReglement.TabIndex = 52
		Me.btnModeReglement.Text = "Modes Reglements"
		Me.btnModeReglement.UseVisualStyleBackColor = True
		'
		'ErrorProvider1
		'
		Me.ErrorProvider1.ContainerControl = Me
		'
		'CtrlParamFacturation
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.GroupBox1)
		Me.Name = "CtrlParamFacturation"
		Me.Size = New System.Drawing.Size(998, 505)
		Me.GroupBoxLogoContratLoc.ResumeLayout(False)
		Me.GroupBoxLogoContratLoc.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	Public WithEvents txtNbJourSemaine As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtNbHeureParJour As System.Windows.Forms.TextBox
	Friend WithEvents GroupBoxLogoContratLoc As System.Windows.Forms.GroupBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents BtnLogo As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents txtCheminLogo As System.Windows.Forms.TextBox
	Public WithEvents txtCheminCondition As System.Windows.Forms.TextBox
	Public WithEvents btnConditionGeneral As System.Windows.Forms.Button
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents chkArrondirQtyUnit As System.Windows.Forms.CheckBox
	Public WithEvents txtNbJourMois As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents txtPourcentAssurance As System.Windows.Forms.TextBox
	Public WithEvents lblvpro As System.Windows.Forms.Label
	Public WithEvents cboDevise1 As galrarix.soltetia.UiLibForm.CboDevise
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents txtLibelleTarif3 As System.Windows.Forms.TextBox
	Public WithEvents txtLibelleTarif2 As System.Windows.Forms.TextBox
	Public WithEvents txtLibelleTarif1 As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents lblvpro2 As System.Windows.Forms.Label
	Public WithEvents ChkModifCGetLogo As System.Windows.Forms.CheckBox
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents btnArticles As System.Windows.Forms.Button
	Friend WithEvents btnFamilleColmptable As System.Windows.Forms.Button
	Friend WithEvents btnJournaux As System.Windows.Forms.Button
	Friend WithEvents btnCompteComptable As System.Windows.Forms.Button
	Friend WithEvents btnEcritureComptable As System.Windows.Forms.Button
	Friend WithEvents btnTauxTVA As System.Windows.Forms.Button
	Friend WithEvents btnModeReglement As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Public WithEvents txtTextPiedFacture As System.Windows.Forms.TextBox
	Public WithEvents txtTextMentionLegale As System.Windows.Forms.TextBox
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents btnJoursFeries As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Public WithEvents txtCompteurProformaPrefixe As System.Windows.Forms.TextBox
	Public WithEvents txtCompteurTaille As System.Windows.Forms.TextBox
	Public WithEvents txtCompteurFacPrefixe As System.Windows.Forms.TextBox
	Public WithEvents txtCompteurFactureProd As System.Windows.Forms.TextBox
	Public WithEvents txtCompteurFactureProforma As System.Windows.Forms.TextBox
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents chkUseNumFactAuto As System.Windows.Forms.CheckBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents ChkAutoriseSuppFactEditee As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoriseModifFactEditee As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoriseModifFactIntegree As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoriseSuppFactIntegree As System.Windows.Forms.CheckBox
	Friend WithEvents btnExerciceComptable As System.Windows.Forms.Button
	Public WithEvents ChkLimitA2Decimal As System.Windows.Forms.CheckBox

End Class
