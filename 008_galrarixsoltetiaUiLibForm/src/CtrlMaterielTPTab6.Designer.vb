<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTPTab6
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
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtCompositionPack = New System.Windows.Forms.TextBox()
		Me.txtConnectique = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.chkIsolation = New System.Windows.Forms.CheckBox()
		Me.chkEtanche = New System.Windows.Forms.CheckBox()
		Me.ChkFrigorifique = New System.Windows.Forms.CheckBox()
		Me.ChkMarcheAvant = New System.Windows.Forms.CheckBox()
		Me.ChkDecapotable = New System.Windows.Forms.CheckBox()
		Me.chkTracté = New System.Windows.Forms.CheckBox()
		Me.chkAutoporter = New System.Windows.Forms.CheckBox()
		Me.chkMarcheArriere = New System.Windows.Forms.CheckBox()
		Me.ChkHomologuer = New System.Windows.Forms.CheckBox()
		Me.chkRoue = New System.Windows.Forms.CheckBox()
		Me.chkChenille = New System.Windows.Forms.CheckBox()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.ChkIsotherme = New System.Windows.Forms.CheckBox()
		Me.ChkAlimentaire = New System.Windows.Forms.CheckBox()
		Me.ChkRangement = New System.Windows.Forms.CheckBox()
		Me.ChkSecours = New System.Windows.Forms.CheckBox()
		Me.ChkIncendie = New System.Windows.Forms.CheckBox()
		Me.ChkBlindage = New System.Windows.Forms.CheckBox()
		Me.ChkRadio = New System.Windows.Forms.CheckBox()
		Me.ChkAssistanceElectrique = New System.Windows.Forms.CheckBox()
		Me.chkArceauSecurite = New System.Windows.Forms.CheckBox()
		Me.ChkDemareur = New System.Windows.Forms.CheckBox()
		Me.chkTreuil = New System.Windows.Forms.CheckBox()
		Me.ChkPriseForceAvant = New System.Windows.Forms.CheckBox()
		Me.ChkPriseForceArriere = New System.Windows.Forms.CheckBox()
		Me.chkLumieres = New System.Windows.Forms.CheckBox()
		Me.ChkCabine = New System.Windows.Forms.CheckBox()
		Me.ChkChauffage = New System.Windows.Forms.CheckBox()
		Me.chkClimatisation = New System.Windows.Forms.CheckBox()
		Me.ChkLaser = New System.Windows.Forms.CheckBox()
		Me.ChkAvertisseurSonor = New System.Windows.Forms.CheckBox()
		Me.ChkPuceRFID = New System.Windows.Forms.CheckBox()
		Me.ChkTraceurGPS = New System.Windows.Forms.CheckBox()
		Me.ChkCamera = New System.Windows.Forms.CheckBox()
		Me.ChkTelecommande = New System.Windows.Forms.CheckBox()
		Me.chkEauFroide = New System.Windows.Forms.CheckBox()
		Me.chkEauChaude = New System.Windows.Forms.CheckBox()
		Me.ChkDouche = New System.Windows.Forms.CheckBox()
		Me.chkDouchePont = New System.Windows.Forms.CheckBox()
		Me.chkSalleEau = New System.Windows.Forms.CheckBox()
		Me.ChkSanitaire = New System.Windows.Forms.CheckBox()
		Me.ChkPossibiliteChauffeur = New System.Windows.Forms.CheckBox()
		Me.ChkBainSoleilAvant = New System.Windows.Forms.CheckBox()
		Me.chkBainSoleilArriere = New System.Windows.Forms.CheckBox()
		Me.chkSondeur = New System.Windows.Forms.CheckBox()
		Me.ChkTaudSoleil = New System.Windows.Forms.CheckBox()
		Me.ChkPrise220V = New System.Windows.Forms.CheckBox()
		Me.chkVHF = New System.Windows.Forms.CheckBox()
		Me.ChkPiloteAutomatique = New System.Windows.Forms.CheckBox()
		Me.chkEchelle = New System.Windows.Forms.CheckBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtEquipementComplementaire = New System.Windows.Forms.TextBox()
		Me.Label59 = New System.Windows.Forms.Label()
		Me.TxtMaterielCompatible = New System.Windows.Forms.TextBox()
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'ErrorProvider1
		'
		Me.ErrorProvider1.ContainerControl = Me
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(9, 285)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(201, 13)
		Me.Label5.TabIndex = 726
		Me.Label5.Text = "Composition Pack - Matériel fourni"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtCompositionPack
		'
		Me.txtCompositionPack.Location = New System.Drawing.Point(12, 301)
		Me.txtCompositionPack.MaxLength = 4000
		Me.txtCompositionPack.Multiline = True
		Me.txtCompositionPack.Name = "txtCompositionPack"
		Me.txtCompositionPack.Size = New System.Drawing.Size(270, 176)
		Me.txtCompositionPack.TabIndex = 0
		'
		'txtConnectique
		'
		Me.txtConnectique.Location = New System.Drawing.Point(305, 301)
		Me.txtConnectique.MaxLength = 500
		Me.txtConnectique.Multiline = True
		Me.txtConnectique.Name = "txtConnectique"
		Me.txtConnectique.Size = New System.Drawing.Size(289, 71)
		Me.txtConnectique.TabIndex = 1
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(302, 285)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(156, 13)
		Me.Label4.TabIndex = 724
		Me.Label4.Text = "Connectiques - Protocoles"
		'
		'chkIsolation
		'
		Me.chkIsolation.AutoSize = True
		Me.chkIsolation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkIsolation.Location = New System.Drawing.Point(754, 169)
		Me.chkIsolation.Name = "chkIsolation"
		Me.chkIsolation.Size = New System.Drawing.Size(48, 17)
		Me.chkIsolation.TabIndex = 47
		Me.chkIsolation.Text = "Isolé"
		Me.chkIsolation.UseVisualStyleBackColor = True
		'
		'chkEtanche
		'
		Me.chkEtanche.AutoSize = True
		Me.chkEtanche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEtanche.Location = New System.Drawing.Point(456, 169)
		Me.chkEtanche.Name = "chkEtanche"
		Me.chkEtanche.Size = New System.Drawing.Size(66, 17)
		Me.chkEtanche.TabIndex = 31
		Me.chkEtanche.Text = "Etanche"
		Me.chkEtanche.UseVisualStyleBackColor = True
		'
		'ChkFrigorifique
		'
		Me.ChkFrigorifique.AutoSize = True
		Me.ChkFrigorifique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkFrigorifique.Location = New System.Drawing.Point(456, 192)
		Me.ChkFrigorifique.Name = "ChkFrigorifique"
		Me.ChkFrigorifique.Size = New System.Drawing.Size(77, 17)
		Me.ChkFrigorifique.TabIndex = 32
		Me.ChkFrigorifique.Text = "Frigorifique"
		Me.ChkFrigorifique.UseVisualStyleBackColor = True
		'
		'ChkMarcheAvant
		'
		Me.ChkMarcheAvant.AutoSize = True
		Me.ChkMarcheAvant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkMarcheAvant.Location = New System.Drawing.Point(164, 192)
		Me.ChkMarcheAvant.Name = "ChkMarcheAvant"
		Me.ChkMarcheAvant.Size = New System.Drawing.Size(92, 17)
		Me.ChkMarcheAvant.TabIndex = 15
		Me.ChkMarcheAvant.Text = "Marche avant"
		Me.ChkMarcheAvant.UseVisualStyleBackColor = True
		'
		'ChkDecapotable
		'
		Me.ChkDecapotable.AutoSize = True
		Me.ChkDecapotable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkDecapotable.Location = New System.Drawing.Point(616, 169)
		Me.ChkDecapotable.Name = "ChkDecapotable"
		Me.ChkDecapotable.Size = New System.Drawing.Size(87, 17)
		Me.ChkDecapotable.TabIndex = 39
		Me.ChkDecapotable.Text = "Décapotable"
		Me.ChkDecapotable.UseVisualStyleBackColor = True
		'
		'chkTracté
		'
		Me.chkTracté.AutoSize = True
		Me.chkTracté.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTracté.Location = New System.Drawing.Point(311, 192)
		Me.chkTracté.Name = "chkTracté"
		Me.chkTracté.Size = New System.Drawing.Size(57, 17)
		Me.chkTracté.TabIndex = 24
		Me.chkTracté.Text = "Tracté"
		Me.chkTracté.UseVisualStyleBackColor = True
		'
		'chkAutoporter
		'
		Me.chkAutoporter.AutoSize = True
		Me.chkAutoporter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAutoporter.Location = New System.Drawing.Point(311, 169)
		Me.chkAutoporter.Name = "chkAutoporter"
		Me.chkAutoporter.Size = New System.Drawing.Size(72, 17)
		Me.chkAutoporter.TabIndex = 23
		Me.chkAutoporter.Text = "Autoporté"
		Me.chkAutoporter.UseVisualStyleBackColor = True
		'
		'chkMarcheArriere
		'
		Me.chkMarcheArriere.AutoSize = True
		Me.chkMarcheArriere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkMarcheArriere.Location = New System.Drawing.Point(164, 169)
		Me.chkMarcheArriere.Name = "chkMarcheArriere"
		Me.chkMarcheArriere.Size = New System.Drawing.Size(94, 17)
		Me.chkMarcheArriere.TabIndex = 14
		Me.chkMarcheArriere.Text = "Marche arrière"
		Me.chkMarcheArriere.UseVisualStyleBackColor = True
		'
		'ChkHomologuer
		'
		Me.ChkHomologuer.AutoSize = True
		Me.ChkHomologuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkHomologuer.Location = New System.Drawing.Point(616, 192)
		Me.ChkHomologuer.Name = "ChkHomologuer"
		Me.ChkHomologuer.Size = New System.Drawing.Size(80, 17)
		Me.ChkHomologuer.TabIndex = 40
		Me.ChkHomologuer.Text = "Homologué"
		Me.ChkHomologuer.UseVisualStyleBackColor = True
		'
		'chkRoue
		'
		Me.chkRoue.AutoSize = True
		Me.chkRoue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRoue.Location = New System.Drawing.Point(37, 192)
		Me.chkRoue.Name = "chkRoue"
		Me.chkRoue.Size = New System.Drawing.Size(57, 17)
		Me.chkRoue.TabIndex = 7
		Me.chkRoue.Text = "Roues"
		Me.chkRoue.UseVisualStyleBackColor = True
		'
		'chkChenille
		'
		Me.chkChenille.AutoSize = True
		Me.chkChenille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkChenille.Location = New System.Drawing.Point(37, 169)
		Me.chkChenille.Name = "chkChenille"
		Me.chkChenille.Size = New System.Drawing.Size(68, 17)
		Me.chkChenille.TabIndex = 6
		Me.chkChenille.Text = "Chenilles"
		Me.chkChenille.UseVisualStyleBackColor = True
		'
		'Label21
		'
		Me.Label21.AutoSize = True
		Me.Label21.Location = New System.Drawing.Point(461, 324)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(0, 13)
		Me.Label21.TabIndex = 1112
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.ChkIsotherme)
		Me.GroupBox3.Controls.Add(Me.ChkAlimentaire)
		Me.GroupBox3.Controls.Add(Me.ChkRangement)
		Me.GroupBox3.Controls.Add(Me.ChkSecours)
		Me.GroupBox3.Controls.Add(Me.ChkIncendie)
		Me.GroupBox3.Controls.Add(Me.ChkBlindage)
		Me.GroupBox3.Controls.Add(Me.ChkRadio)
		Me.GroupBox3.Controls.Add(Me.chkIsolation)
		Me.GroupBox3.Controls.Add(Me.ChkAssistanceElectrique)
		Me.GroupBox3.Controls.Add(Me.chkEtanche)
		Me.GroupBox3.Controls.Add(Me.chkArceauSecurite)
		Me.GroupBox3.Controls.Add(Me.ChkFrigorifique)
		Me.GroupBox3.Controls.Add(Me.ChkDemareur)
		Me.GroupBox3.Controls.Add(Me.ChkDecapotable)
		Me.GroupBox3.Controls.Add(Me.ChkMarcheAvant)
		Me.GroupBox3.Controls.Add(Me.ChkHomologuer)
		Me.GroupBox3.Controls.Add(Me.chkTreuil)
		Me.GroupBox3.Controls.Add(Me.ChkPriseForceAvant)
		Me.GroupBox3.Controls.Add(Me.chkTracté)
		Me.GroupBox3.Controls.Add(Me.ChkPriseForceArriere)
		Me.GroupBox3.Controls.Add(Me.chkAutoporter)
		Me.GroupBox3.Controls.Add(Me.chkMarcheArriere)
		Me.GroupBox3.Controls.Add(Me.chkLumieres)
		Me.GroupBox3.Controls.Add(Me.ChkCabine)
		Me.GroupBox3.Controls.Add(Me.chkRoue)
		Me.GroupBox3.Controls.Add(Me.ChkChauffage)
		Me.GroupBox3.Controls.Add(Me.chkChenille)
		Me.GroupBox3.Controls.Add(Me.chkClimatisation)
		Me.GroupBox3.Controls.Add(Me.ChkLaser)
		Me.GroupBox3.Controls.Add(Me.ChkAvertisseurSonor)
		Me.GroupBox3.Controls.Add(Me.ChkPuceRFID)
		Me.GroupBox3.Controls.Add(Me.ChkTraceurGPS)
		Me.GroupBox3.Controls.Add(Me.ChkCamera)
		Me.GroupBox3.Controls.Add(Me.ChkTelecommande)
		Me.GroupBox3.Controls.Add(Me.chkEauFroide)
		Me.GroupBox3.Controls.Add(Me.chkEauChaude)
		Me.GroupBox3.Controls.Add(Me.ChkDouche)
		Me.GroupBox3.Controls.Add(Me.chkDouchePont)
		Me.GroupBox3.Controls.Add(Me.chkSalleEau)
		Me.GroupBox3.Controls.Add(Me.ChkSanitaire)
		Me.GroupBox3.Controls.Add(Me.ChkPossibiliteChauffeur)
		Me.GroupBox3.Controls.Add(Me.ChkBainSoleilAvant)
		Me.GroupBox3.Controls.Add(Me.chkBainSoleilArriere)
		Me.GroupBox3.Controls.Add(Me.chkSondeur)
		Me.GroupBox3.Controls.Add(Me.ChkTaudSoleil)
		Me.GroupBox3.Controls.Add(Me.ChkPrise220V)
		Me.GroupBox3.Controls.Add(Me.chkVHF)
		Me.GroupBox3.Controls.Add(Me.ChkPiloteAutomatique)
		Me.GroupBox3.Controls.Add(Me.chkEchelle)
		Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox3.Location = New System.Drawing.Point(11, 22)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(872, 245)
		Me.GroupBox3.TabIndex = 1124
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Equipements"
		'
		'ChkIsotherme
		'
		Me.ChkIsotherme.AutoSize = True
		Me.ChkIsotherme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkIsotherme.Location = New System.Drawing.Point(754, 192)
		Me.ChkIsotherme.Name = "ChkIsotherme"
		Me.ChkIsotherme.Size = New System.Drawing.Size(72, 17)
		Me.ChkIsotherme.TabIndex = 48
		Me.ChkIsotherme.Text = "Isothèrme"
		Me.ChkIsotherme.UseVisualStyleBackColor = True
		'
		'ChkAlimentaire
		'
		Me.ChkAlimentaire.AutoSize = True
		Me.ChkAlimentaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAlimentaire.Location = New System.Drawing.Point(164, 214)
		Me.ChkAlimentaire.Name = "ChkAlimentaire"
		Me.ChkAlimentaire.Size = New System.Drawing.Size(77, 17)
		Me.ChkAlimentaire.TabIndex = 16
		Me.ChkAlimentaire.Text = "Alimentaire"
		Me.ChkAlimentaire.UseVisualStyleBackColor = True
		'
		'ChkRangement
		'
		Me.ChkRangement.AutoSize = True
		Me.ChkRangement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkRangement.Location = New System.Drawing.Point(616, 31)
		Me.ChkRangement.Name = "ChkRangement"
		Me.ChkRangement.Size = New System.Drawing.Size(86, 17)
		Me.ChkRangement.TabIndex = 33
		Me.ChkRangement.Text = "Rangements"
		Me.ChkRangement.UseVisualStyleBackColor = True
		'
		'ChkSecours
		'
		Me.ChkSecours.AutoSize = True
		Me.ChkSecours.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkSecours.Location = New System.Drawing.Point(456, 31)
		Me.ChkSecours.Name = "ChkSecours"
		Me.ChkSecours.Size = New System.Drawing.Size(142, 17)
		Me.ChkSecours.TabIndex = 25
		Me.ChkSecours.Text = "Equipements de secours"
		Me.ChkSecours.UseVisualStyleBackColor = True
		'
		'ChkIncendie
		'
		Me.ChkIncendie.AutoSize = True
		Me.ChkIncendie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkIncendie.Location = New System.Drawing.Point(311, 31)
		Me.ChkIncendie.Name = "ChkIncendie"
		Me.ChkIncendie.Size = New System.Drawing.Size(125, 17)
		Me.ChkIncendie.TabIndex = 17
		Me.ChkIncendie.Text = "Equipement incendie"
		Me.ChkIncendie.UseVisualStyleBackColor = True
		'
		'ChkBlindage
		'
		Me.ChkBlindage.AutoSize = True
		Me.ChkBlindage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkBlindage.Location = New System.Drawing.Point(37, 214)
		Me.ChkBlindage.Name = "ChkBlindage"
		Me.ChkBlindage.Size = New System.Drawing.Size(67, 17)
		Me.ChkBlindage.TabIndex = 8
		Me.ChkBlindage.Text = "Blindage"
		Me.ChkBlindage.UseVisualStyleBackColor = True
		'
		'ChkRadio
		'
		Me.ChkRadio.AutoSize = True
		Me.ChkRadio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkRadio.Location = New System.Drawing.Point(616, 123)
		Me.ChkRadio.Name = "ChkRadio"
		Me.ChkRadio.Size = New System.Drawing.Size(54, 17)
		Me.ChkRadio.TabIndex = 37
		Me.ChkRadio.Text = "Radio"
		Me.ChkRadio.UseVisualStyleBackColor = True
		'
		'ChkAssistanceElectrique
		'
		Me.ChkAssistanceElectrique.AutoSize = True
		Me.ChkAssistanceElectrique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAssistanceElectrique.Location = New System.Drawing.Point(311, 123)
		Me.ChkAssistanceElectrique.Name = "ChkAssistanceElectrique"
		Me.ChkAssistanceElectrique.Size = New System.Drawing.Size(126, 17)
		Me.ChkAssistanceElectrique.TabIndex = 21
		Me.ChkAssistanceElectrique.Text = "Assistance électrique"
		Me.ChkAssistanceElectrique.UseVisualStyleBackColor = True
		'
		'chkArceauSecurite
		'
		Me.chkArceauSecurite.AutoSize = True
		Me.chkArceauSecurite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkArceauSecurite.Location = New System.Drawing.Point(456, 123)
		Me.chkArceauSecurite.Name = "chkArceauSecurite"
		Me.chkArceauSecurite.Size = New System.Drawing.Size(100, 17)
		Me.chkArceauSecurite.TabIndex = 29
		Me.chkArceauSecurite.Text = "Arceau sécurite"
		Me.chkArceauSecurite.UseVisualStyleBackColor = True
		'
		'ChkDemareur
		'
		Me.ChkDemareur.AutoSize = True
		Me.ChkDemareur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkDemareur.Location = New System.Drawing.Point(754, 31)
		Me.ChkDemareur.Name = "ChkDemareur"
		Me.ChkDemareur.Size = New System.Drawing.Size(75, 17)
		Me.ChkDemareur.TabIndex = 41
		Me.ChkDemareur.Text = "Démarreur"
		Me.ChkDemareur.UseVisualStyleBackColor = True
		'
		'chkTreuil
		'
		Me.chkTreuil.AutoSize = True
		Me.chkTreuil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkTreuil.Location = New System.Drawing.Point(616, 77)
		Me.chkTreuil.Name = "chkTreuil"
		Me.chkTreuil.Size = New System.Drawing.Size(52, 17)
		Me.chkTreuil.TabIndex = 35
		Me.chkTreuil.Text = "Treuil"
		Me.chkTreuil.UseVisualStyleBackColor = True
		'
		'ChkPriseForceAvant
		'
		Me.ChkPriseForceAvant.AutoSize = True
		Me.ChkPriseForceAvant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPriseForceAvant.Location = New System.Drawing.Point(37, 146)
		Me.ChkPriseForceAvant.Name = "ChkPriseForceAvant"
		Me.ChkPriseForceAvant.Size = New System.Drawing.Size(121, 17)
		Me.ChkPriseForceAvant.TabIndex = 5
		Me.ChkPriseForceAvant.Text = "Prise de force avant"
		Me.ChkPriseForceAvant.UseVisualStyleBackColor = True
		'
		'ChkPriseForceArriere
		'
		Me.ChkPriseForceArriere.AutoSize = True
		Me.ChkPriseForceArriere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPriseForceArriere.Location = New System.Drawing.Point(164, 146)
		Me.ChkPriseForceArriere.Name = "ChkPriseForceArriere"
		Me.ChkPriseForceArriere.Size = New System.Drawing.Size(123, 17)
		Me.ChkPriseForceArriere.TabIndex = 13
		Me.ChkPriseForceArriere.Text = "Prise de force arriere"
		Me.ChkPriseForceArriere.UseVisualStyleBackColor = True
		'
		'chkLumieres
		'
		Me.chkLumieres.AutoSize = True
		Me.chkLumieres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkLumieres.Location = New System.Drawing.Point(311, 146)
		Me.chkLumieres.Name = "chkLumieres"
		Me.chkLumieres.Size = New System.Drawing.Size(68, 17)
		Me.chkLumieres.TabIndex = 22
		Me.chkLumieres.Text = "Lumières"
		Me.chkLumieres.UseVisualStyleBackColor = True
		'
		'ChkCabine
		'
		Me.ChkCabine.AutoSize = True
		Me.ChkCabine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkCabine.Location = New System.Drawing.Point(311, 100)
		Me.ChkCabine.Name = "ChkCabine"
		Me.ChkCabine.Size = New System.Drawing.Size(59, 17)
		Me.ChkCabine.TabIndex = 20
		Me.ChkCabine.Text = "Cabine"
		Me.ChkCabine.UseVisualStyleBackColor = True
		'
		'ChkChauffage
		'
		Me.ChkChauffage.AutoSize = True
		Me.ChkChauffage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkChauffage.Location = New System.Drawing.Point(164, 123)
		Me.ChkChauffage.Name = "ChkChauffage"
		Me.ChkChauffage.Size = New System.Drawing.Size(75, 17)
		Me.ChkChauffage.TabIndex = 12
		Me.ChkChauffage.Text = "Chauffage"
		Me.ChkChauffage.UseVisualStyleBackColor = True
		'
		'chkClimatisation
		'
		Me.chkClimatisation.AutoSize = True
		Me.chkClimatisation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkClimatisation.Location = New System.Drawing.Point(37, 123)
		Me.chkClimatisation.Name = "chkClimatisation"
		Me.chkClimatisation.Size = New System.Drawing.Size(84, 17)
		Me.chkClimatisation.TabIndex = 4
		Me.chkClimatisation.Text = "Climatisation"
		Me.chkClimatisation.UseVisualStyleBackColor = True
		'
		'ChkLaser
		'
		Me.ChkLaser.AutoSize = True
		Me.ChkLaser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkLaser.Location = New System.Drawing.Point(754, 146)
		Me.ChkLaser.Name = "ChkLaser"
		Me.ChkLaser.Size = New System.Drawing.Size(52, 17)
		Me.ChkLaser.TabIndex = 46
		Me.ChkLaser.Text = "Laser"
		Me.ChkLaser.UseVisualStyleBackColor = True
		'
		'ChkAvertisseurSonor
		'
		Me.ChkAvertisseurSonor.AutoSize = True
		Me.ChkAvertisseurSonor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAvertisseurSonor.Location = New System.Drawing.Point(456, 146)
		Me.ChkAvertisseurSonor.Name = "ChkAvertisseurSonor"
		Me.ChkAvertisseurSonor.Size = New System.Drawing.Size(107, 17)
		Me.ChkAvertisseurSonor.TabIndex = 30
		Me.ChkAvertisseurSonor.Text = "Avertisseur sonor"
		Me.ChkAvertisseurSonor.UseVisualStyleBackColor = True
		'
		'ChkPuceRFID
		'
		Me.ChkPuceRFID.AutoSize = True
		Me.ChkPuceRFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPuceRFID.Location = New System.Drawing.Point(754, 123)
		Me.ChkPuceRFID.Name = "ChkPuceRFID"
		Me.ChkPuceRFID.Size = New System.Drawing.Size(79, 17)
		Me.ChkPuceRFID.TabIndex = 45
		Me.ChkPuceRFID.Text = "Puce RFID"
		Me.ChkPuceRFID.UseVisualStyleBackColor = True
		'
		'ChkTraceurGPS
		'
		Me.ChkTraceurGPS.AutoSize = True
		Me.ChkTraceurGPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkTraceurGPS.Location = New System.Drawing.Point(754, 100)
		Me.ChkTraceurGPS.Name = "ChkTraceurGPS"
		Me.ChkTraceurGPS.Size = New System.Drawing.Size(88, 17)
		Me.ChkTraceurGPS.TabIndex = 44
		Me.ChkTraceurGPS.Text = "Traceur GPS"
		Me.ChkTraceurGPS.UseVisualStyleBackColor = True
		'
		'ChkCamera
		'
		Me.ChkCamera.AutoSize = True
		Me.ChkCamera.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkCamera.Location = New System.Drawing.Point(616, 146)
		Me.ChkCamera.Name = "ChkCamera"
		Me.ChkCamera.Size = New System.Drawing.Size(62, 17)
		Me.ChkCamera.TabIndex = 38
		Me.ChkCamera.Text = "Camera"
		Me.ChkCamera.UseVisualStyleBackColor = True
		'
		'ChkTelecommande
		'
		Me.ChkTelecommande.AutoSize = True
		Me.ChkTelecommande.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkTelecommande.Location = New System.Drawing.Point(616, 100)
		Me.ChkTelecommande.Name = "ChkTelecommande"
		Me.ChkTelecommande.Size = New System.Drawing.Size(99, 17)
		Me.ChkTelecommande.TabIndex = 36
		Me.ChkTelecommande.Text = "Télécommande"
		Me.ChkTelecommande.UseVisualStyleBackColor = True
		'
		'chkEauFroide
		'
		Me.chkEauFroide.AutoSize = True
		Me.chkEauFroide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEauFroide.Location = New System.Drawing.Point(164, 77)
		Me.chkEauFroide.Name = "chkEauFroide"
		Me.chkEauFroide.Size = New System.Drawing.Size(71, 17)
		Me.chkEauFroide.TabIndex = 10
		Me.chkEauFroide.Text = "Eau foide"
		Me.chkEauFroide.UseVisualStyleBackColor = True
		'
		'chkEauChaude
		'
		Me.chkEauChaude.AutoSize = True
		Me.chkEauChaude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEauChaude.Location = New System.Drawing.Point(164, 54)
		Me.chkEauChaude.Name = "chkEauChaude"
		Me.chkEauChaude.Size = New System.Drawing.Size(84, 17)
		Me.chkEauChaude.TabIndex = 9
		Me.chkEauChaude.Text = "Eau chaude"
		Me.chkEauChaude.UseVisualStyleBackColor = True
		'
		'ChkDouche
		'
		Me.ChkDouche.AutoSize = True
		Me.ChkDouche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkDouche.Location = New System.Drawing.Point(37, 77)
		Me.ChkDouche.Name = "ChkDouche"
		Me.ChkDouche.Size = New System.Drawing.Size(64, 17)
		Me.ChkDouche.TabIndex = 2
		Me.ChkDouche.Text = "Douche"
		Me.ChkDouche.UseVisualStyleBackColor = True
		'
		'chkDouchePont
		'
		Me.chkDouchePont.AutoSize = True
		Me.chkDouchePont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDouchePont.Location = New System.Drawing.Point(37, 100)
		Me.chkDouchePont.Name = "chkDouchePont"
		Me.chkDouchePont.Size = New System.Drawing.Size(103, 17)
		Me.chkDouchePont.TabIndex = 3
		Me.chkDouchePont.Text = "Douche de pont"
		Me.chkDouchePont.UseVisualStyleBackColor = True
		'
		'chkSalleEau
		'
		Me.chkSalleEau.AutoSize = True
		Me.chkSalleEau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSalleEau.Location = New System.Drawing.Point(164, 100)
		Me.chkSalleEau.Name = "chkSalleEau"
		Me.chkSalleEau.Size = New System.Drawing.Size(78, 17)
		Me.chkSalleEau.TabIndex = 11
		Me.chkSalleEau.Text = "Salle d'eau"
		Me.chkSalleEau.UseVisualStyleBackColor = True
		'
		'ChkSanitaire
		'
		Me.ChkSanitaire.AutoSize = True
		Me.ChkSanitaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkSanitaire.Location = New System.Drawing.Point(37, 54)
		Me.ChkSanitaire.Name = "ChkSanitaire"
		Me.ChkSanitaire.Size = New System.Drawing.Size(92, 17)
		Me.ChkSanitaire.TabIndex = 1
		Me.ChkSanitaire.Text = "Sanitaire / wc"
		Me.ChkSanitaire.UseVisualStyleBackColor = True
		'
		'ChkPossibiliteChauffeur
		'
		Me.ChkPossibiliteChauffeur.AutoSize = True
		Me.ChkPossibiliteChauffeur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPossibiliteChauffeur.Location = New System.Drawing.Point(37, 31)
		Me.ChkPossibiliteChauffeur.Name = "ChkPossibiliteChauffeur"
		Me.ChkPossibiliteChauffeur.Size = New System.Drawing.Size(208, 17)
		Me.ChkPossibiliteChauffeur.TabIndex = 0
		Me.ChkPossibiliteChauffeur.Text = "Possibilité Chauffeur / Pilote / Skipper "
		Me.ChkPossibiliteChauffeur.UseVisualStyleBackColor = True
		'
		'ChkBainSoleilAvant
		'
		Me.ChkBainSoleilAvant.AutoSize = True
		Me.ChkBainSoleilAvant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkBainSoleilAvant.Location = New System.Drawing.Point(311, 54)
		Me.ChkBainSoleilAvant.Name = "ChkBainSoleilAvant"
		Me.ChkBainSoleilAvant.Size = New System.Drawing.Size(103, 17)
		Me.ChkBainSoleilAvant.TabIndex = 18
		Me.ChkBainSoleilAvant.Text = "Bain soleil avant"
		Me.ChkBainSoleilAvant.UseVisualStyleBackColor = True
		'
		'chkBainSoleilArriere
		'
		Me.chkBainSoleilArriere.AutoSize = True
		Me.chkBainSoleilArriere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkBainSoleilArriere.Location = New System.Drawing.Point(311, 77)
		Me.chkBainSoleilArriere.Name = "chkBainSoleilArriere"
		Me.chkBainSoleilArriere.Size = New System.Drawing.Size(105, 17)
		Me.chkBainSoleilArriere.TabIndex = 19
		Me.chkBainSoleilArriere.Text = "Bain soleil arriere"
		Me.chkBainSoleilArriere.UseVisualStyleBackColor = True
		'
		'chkSondeur
		'
		Me.chkSondeur.AutoSize = True
		Me.chkSondeur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSondeur.Location = New System.Drawing.Point(456, 54)
		Me.chkSondeur.Name = "chkSondeur"
		Me.chkSondeur.Size = New System.Drawing.Size(66, 17)
		Me.chkSondeur.TabIndex = 26
		Me.chkSondeur.Text = "Sondeur"
		Me.chkSondeur.UseVisualStyleBackColor = True
		'
		'ChkTaudSoleil
		'
		Me.ChkTaudSoleil.AutoSize = True
		Me.ChkTaudSoleil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkTaudSoleil.Location = New System.Drawing.Point(616, 54)
		Me.ChkTaudSoleil.Name = "ChkTaudSoleil"
		Me.ChkTaudSoleil.Size = New System.Drawing.Size(92, 17)
		Me.ChkTaudSoleil.TabIndex = 34
		Me.ChkTaudSoleil.Text = "Taud de soleil"
		Me.ChkTaudSoleil.UseVisualStyleBackColor = True
		'
		'ChkPrise220V
		'
		Me.ChkPrise220V.AutoSize = True
		Me.ChkPrise220V.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPrise220V.Location = New System.Drawing.Point(754, 77)
		Me.ChkPrise220V.Name = "ChkPrise220V"
		Me.ChkPrise220V.Size = New System.Drawing.Size(77, 17)
		Me.ChkPrise220V.TabIndex = 43
		Me.ChkPrise220V.Text = "Prise 220V"
		Me.ChkPrise220V.UseVisualStyleBackColor = True
		'
		'chkVHF
		'
		Me.chkVHF.AutoSize = True
		Me.chkVHF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkVHF.Location = New System.Drawing.Point(754, 54)
		Me.chkVHF.Name = "chkVHF"
		Me.chkVHF.Size = New System.Drawing.Size(47, 17)
		Me.chkVHF.TabIndex = 42
		Me.chkVHF.Text = "VHF"
		Me.chkVHF.UseVisualStyleBackColor = True
		'
		'ChkPiloteAutomatique
		'
		Me.ChkPiloteAutomatique.AutoSize = True
		Me.ChkPiloteAutomatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPiloteAutomatique.Location = New System.Drawing.Point(456, 100)
		Me.ChkPiloteAutomatique.Name = "ChkPiloteAutomatique"
		Me.ChkPiloteAutomatique.Size = New System.Drawing.Size(113, 17)
		Me.ChkPiloteAutomatique.TabIndex = 28
		Me.ChkPiloteAutomatique.Text = "Pilote automatique"
		Me.ChkPiloteAutomatique.UseVisualStyleBackColor = True
		'
		'chkEchelle
		'
		Me.chkEchelle.AutoSize = True
		Me.chkEchelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkEchelle.Location = New System.Drawing.Point(456, 77)
		Me.chkEchelle.Name = "chkEchelle"
		Me.chkEchelle.Size = New System.Drawing.Size(99, 17)
		Me.chkEchelle.TabIndex = 27
		Me.chkEchelle.Text = "Echelle de bain"
		Me.chkEchelle.UseVisualStyleBackColor = True
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(612, 285)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(177, 13)
		Me.Label3.TabIndex = 1126
		Me.Label3.Text = "Equipements complémentaires"
		'
		'txtEquipementComplementaire
		'
		Me.txtEquipementComplementaire.Location = New System.Drawing.Point(611, 301)
		Me.txtEquipementComplementaire.MaxLength = 500
		Me.txtEquipementComplementaire.Multiline = True
		Me.txtEquipementComplementaire.Name = "txtEquipementComplementaire"
		Me.txtEquipementComplementaire.Size = New System.Drawing.Size(272, 176)
		Me.txtEquipementComplementaire.TabIndex = 3
		'
		'Label59
		'
		Me.Label59.AutoSize = True
		Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label59.Location = New System.Drawing.Point(302, 388)
		Me.Label59.Name = "Label59"
		Me.Label59.Size = New System.Drawing.Size(129, 13)
		Me.Label59.TabIndex = 1128
		Me.Label59.Text = "Eléments compatibles"
		Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TxtMaterielCompatible
		'
		Me.TxtMaterielCompatible.Location = New System.Drawing.Point(305, 404)
		Me.TxtMaterielCompatible.MaxLength = 500
		Me.TxtMaterielCompatible.Multiline = True
		Me.TxtMaterielCompatible.Name = "TxtMaterielCompatible"
		Me.TxtMaterielCompatible.Size = New System.Drawing.Size(289, 73)
		Me.TxtMaterielCompatible.TabIndex = 2
		'
		'CtrlMaterielTPTab6
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Label59)
		Me.Controls.Add(Me.TxtMaterielCompatible)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtEquipementComplementaire)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Label21)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtCompositionPack)
		Me.Controls.Add(Me.txtConnectique)
		Me.Controls.Add(Me.Label4)
		Me.Name = "CtrlMaterielTPTab6"
		Me.Size = New System.Drawing.Size(900, 500)
		CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtCompositionPack As System.Windows.Forms.TextBox
	Friend WithEvents txtConnectique As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents chkIsolation As System.Windows.Forms.CheckBox
	Friend WithEvents chkEtanche As System.Windows.Forms.CheckBox
	Friend WithEvents ChkFrigorifique As System.Windows.Forms.CheckBox
	Friend WithEvents ChkMarcheAvant As System.Windows.Forms.CheckBox
	Friend WithEvents ChkDecapotable As System.Windows.Forms.CheckBox
	Friend WithEvents chkTracté As System.Windows.Forms.CheckBox
	Friend WithEvents chkAutoporter As System.Windows.Forms.CheckBox
	Friend WithEvents chkMarcheArriere As System.Windows.Forms.CheckBox
	Friend WithEvents ChkHomologuer As System.Windows.Forms.CheckBox
	Friend WithEvents chkRoue As System.Windows.Forms.CheckBox
	Friend WithEvents chkChenille As System.Windows.Forms.CheckBox
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents ChkRadio As System.Windows.Forms.CheckBox
	Friend WithEvents ChkAssistanceElectrique As System.Windows.Forms.CheckBox
	Friend WithEvents chkArceauSecurite As System.Windows.Forms.CheckBox
	Friend WithEvents ChkDemareur As System.Windows.Forms.CheckBox
	Friend WithEvents chkTreuil As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPriseForceAvant As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPriseForceArriere As System.Windows.Forms.CheckBox
	Friend WithEvents chkLumieres As System.Windows.Forms.CheckBox
	Friend WithEvents ChkCabine As System.Windows.Forms.CheckBox
	Friend WithEvents ChkChauffage As System.Windows.Forms.CheckBox
	Friend WithEvents chkClimatisation As System.Windows.Forms.CheckBox
	Friend WithEvents ChkLaser As System.Windows.Forms.CheckBox
	Friend WithEvents ChkAvertisseurSonor As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPuceRFID As System.Windows.Forms.CheckBox
	Friend WithEvents ChkTraceurGPS As System.Windows.Forms.CheckBox
	Friend WithEvents ChkCamera As System.Windows.Forms.CheckBox
	Friend WithEvents ChkTelecommande As System.Windows.Forms.CheckBox
	Friend WithEvents chkEauFroide As System.Windows.Forms.CheckBox
	Friend WithEvents chkEauChaude As System.Windows.Forms.CheckBox
	Friend WithEvents ChkDouche As System.Windows.Forms.CheckBox
	Friend WithEvents chkDouchePont As System.Windows.Forms.CheckBox
	Friend WithEvents chkSalleEau As System.Windows.Forms.CheckBox
	Friend WithEvents ChkSanitaire As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPossibiliteChauffeur As System.Windows.Forms.CheckBox
	Friend WithEvents ChkBainSoleilAvant As System.Windows.Forms.CheckBox
	Friend WithEvents chkBainSoleilArriere As System.Windows.Forms.CheckBox
	Friend WithEvents chkSondeur As System.Windows.Forms.CheckBox
	Friend WithEvents ChkTaudSoleil As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPrise220V As System.Windows.Forms.CheckBox
	Friend WithEvents chkVHF As System.Windows.Forms.CheckBox
	Friend WithEvents ChkPiloteAutomatique As System.Windows.Forms.CheckBox
	Friend WithEvents chkEchelle As System.Windows.Forms.CheckBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtEquipementComplementaire As System.Windows.Forms.TextBox
	Friend WithEvents ChkIsotherme As System.Windows.Forms.CheckBox
	Friend WithEvents ChkAlimentaire As System.Windows.Forms.CheckBox
	Friend WithEvents ChkRangement As System.Windows.Forms.CheckBox
	Friend WithEvents ChkSecours As System.Windows.Forms.CheckBox
	Friend WithEvents ChkIncendie As System.Windows.Forms.CheckBox
	Friend WithEvents ChkBlindage As System.Windows.Forms.CheckBox
	Friend WithEvents Label59 As System.Windows.Forms.Label
	Friend WithEvents TxtMaterielCompatible As System.Windows.Forms.TextBox
End Class
