<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlBienImmoTab2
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtEmplacement = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkEquipPiscineCouverte = New System.Windows.Forms.CheckBox()
        Me.CboNbLitBebe = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbSalleBain = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbLit1P = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbLit2P = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbChambre = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbCuisine = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboNbPiece = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkEquipMiniGolf = New System.Windows.Forms.CheckBox()
        Me.ChkEquipRefrigirateur = New System.Windows.Forms.CheckBox()
        Me.ChkEquipPiscineChauffee = New System.Windows.Forms.CheckBox()
        Me.ChkEquipEauPotable = New System.Windows.Forms.CheckBox()
        Me.ChkEquipBarbecue = New System.Windows.Forms.CheckBox()
        Me.ChkEquipSalonJardin = New System.Windows.Forms.CheckBox()
        Me.ChkEquipeInterphone = New System.Windows.Forms.CheckBox()
        Me.ChkEquipMeubler = New System.Windows.Forms.CheckBox()
        Me.ChkEquipVaisselle = New System.Windows.Forms.CheckBox()
        Me.ChkEquipBalcon = New System.Windows.Forms.CheckBox()
        Me.ChkEquipAscenseur = New System.Windows.Forms.CheckBox()
        Me.ChkEquipLinge = New System.Windows.Forms.CheckBox()
        Me.ChkEquipCuisineEquipee = New System.Windows.Forms.CheckBox()
        Me.ChkEquipWC = New System.Windows.Forms.CheckBox()
        Me.ChkEquipClimatisation = New System.Windows.Forms.CheckBox()
        Me.ChkEquipSalleManger = New System.Windows.Forms.CheckBox()
        Me.ChkEquipParkingFermer = New System.Windows.Forms.CheckBox()
        Me.ChkEquipJardinClos = New System.Windows.Forms.CheckBox()
        Me.ChkEquipMaitreNageur = New System.Windows.Forms.CheckBox()
        Me.ChkEquipAccesHandicap = New System.Windows.Forms.CheckBox()
        Me.ChkEquipPiscine = New System.Windows.Forms.CheckBox()
        Me.ChkEquipWcSeparer = New System.Windows.Forms.CheckBox()
        Me.ChkEquipSanitaire = New System.Windows.Forms.CheckBox()
        Me.ChkEquipDouche = New System.Windows.Forms.CheckBox()
        Me.ChkEquipParking = New System.Windows.Forms.CheckBox()
        Me.ChkEquipOrdinateur = New System.Windows.Forms.CheckBox()
        Me.ChkEquipJeuAdulte = New System.Windows.Forms.CheckBox()
        Me.ChkEquipCheminee = New System.Windows.Forms.CheckBox()
        Me.ChkJardin = New System.Windows.Forms.CheckBox()
        Me.ChkEquipJeuEnfant = New System.Windows.Forms.CheckBox()
        Me.ChkEquipLaveLinge = New System.Windows.Forms.CheckBox()
        Me.ChkEquipCave = New System.Windows.Forms.CheckBox()
        Me.ChkEquipLaveVaisselle = New System.Windows.Forms.CheckBox()
        Me.ChkEquipJacuzzy = New System.Windows.Forms.CheckBox()
        Me.ChkEquipTerrasse = New System.Windows.Forms.CheckBox()
        Me.ChkEquipTobogganAqua = New System.Windows.Forms.CheckBox()
        Me.ChkEquipElectricite = New System.Windows.Forms.CheckBox()
        Me.ChkEquipBaignoire = New System.Windows.Forms.CheckBox()
        Me.ChkEquipInternet = New System.Windows.Forms.CheckBox()
        Me.ChkEquipMicroOnde = New System.Windows.Forms.CheckBox()
        Me.ChkEquipDrap = New System.Windows.Forms.CheckBox()
        Me.ChkEquipWifi = New System.Windows.Forms.CheckBox()
        Me.ChkEquipGardien = New System.Windows.Forms.CheckBox()
        Me.ChkEquipChauffage = New System.Windows.Forms.CheckBox()
        Me.ChkEquipMenage = New System.Windows.Forms.CheckBox()
        Me.ChkEquipNettoyage = New System.Windows.Forms.CheckBox()
        Me.ChkEquipementBebe = New System.Windows.Forms.CheckBox()
        Me.ChkEquipAnimauxAccepter = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtsurface = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNbPersonneMax = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.txtEmplacement)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ChkEquipPiscineCouverte)
        Me.GroupBox1.Controls.Add(Me.CboNbLitBebe)
        Me.GroupBox1.Controls.Add(Me.CboNbSalleBain)
        Me.GroupBox1.Controls.Add(Me.CboNbLit1P)
        Me.GroupBox1.Controls.Add(Me.CboNbLit2P)
        Me.GroupBox1.Controls.Add(Me.CboNbChambre)
        Me.GroupBox1.Controls.Add(Me.CboNbCuisine)
        Me.GroupBox1.Controls.Add(Me.CboNbPiece)
        Me.GroupBox1.Controls.Add(Me.ChkEquipMiniGolf)
        Me.GroupBox1.Controls.Add(Me.ChkEquipRefrigirateur)
        Me.GroupBox1.Controls.Add(Me.ChkEquipPiscineChauffee)
        Me.GroupBox1.Controls.Add(Me.ChkEquipEauPotable)
        Me.GroupBox1.Controls.Add(Me.ChkEquipBarbecue)
        Me.GroupBox1.Controls.Add(Me.ChkEquipSalonJardin)
        Me.GroupBox1.Controls.Add(Me.ChkEquipeInterphone)
        Me.GroupBox1.Controls.Add(Me.ChkEquipMeubler)
        Me.GroupBox1.Controls.Add(Me.ChkEquipVaisselle)
        Me.GroupBox1.Controls.Add(Me.ChkEquipBalcon)
        Me.GroupBox1.Controls.Add(Me.ChkEquipAscenseur)
        Me.GroupBox1.Controls.Add(Me.ChkEquipLinge)
        Me.GroupBox1.Controls.Add(Me.ChkEquipCuisineEquipee)
        Me.GroupBox1.Controls.Add(Me.ChkEquipWC)
        Me.GroupBox1.Controls.Add(Me.ChkEquipClimatisation)
        Me.GroupBox1.Controls.Add(Me.ChkEquipSalleManger)
        Me.GroupBox1.Controls.Add(Me.ChkEquipParkingFermer)
        Me.GroupBox1.Controls.Add(Me.ChkEquipJardinClos)
        Me.GroupBox1.Controls.Add(Me.ChkEquipMaitreNageur)
        Me.GroupBox1.Controls.Add(Me.ChkEquipAccesHandicap)
        Me.GroupBox1.Controls.Add(Me.ChkEquipPiscine)
        Me.GroupBox1.Controls.Add(Me.ChkEquipWcSeparer)
        Me.GroupBox1.Controls.Add(Me.ChkEquipSanitaire)
        Me.GroupBox1.Controls.Add(Me.ChkEquipDouche)
        Me.GroupBox1.Controls.Add(Me.ChkEquipParking)
        Me.GroupBox1.Controls.Add(Me.ChkEquipOrdinateur)
        Me.GroupBox1.Controls.Add(Me.ChkEquipJeuAdulte)
        Me.GroupBox1.Controls.Add(Me.ChkEquipCheminee)
        Me.GroupBox1.Controls.Add(Me.ChkJardin)
        Me.GroupBox1.Controls.Add(Me.ChkEquipJeuEnfant)
        Me.GroupBox1.Controls.Add(Me.ChkEquipLaveLinge)
        Me.GroupBox1.Controls.Add(Me.ChkEquipCave)
        Me.GroupBox1.Controls.Add(Me.ChkEquipLaveVaisselle)
        Me.GroupBox1.Controls.Add(Me.ChkEquipJacuzzy)
        Me.GroupBox1.Controls.Add(Me.ChkEquipTerrasse)
        Me.GroupBox1.Controls.Add(Me.ChkEquipTobogganAqua)
        Me.GroupBox1.Controls.Add(Me.ChkEquipElectricite)
        Me.GroupBox1.Controls.Add(Me.ChkEquipBaignoire)
        Me.GroupBox1.Controls.Add(Me.ChkEquipInternet)
        Me.GroupBox1.Controls.Add(Me.ChkEquipMicroOnde)
        Me.GroupBox1.Controls.Add(Me.ChkEquipDrap)
        Me.GroupBox1.Controls.Add(Me.ChkEquipWifi)
        Me.GroupBox1.Controls.Add(Me.ChkEquipGardien)
        Me.GroupBox1.Controls.Add(Me.ChkEquipChauffage)
        Me.GroupBox1.Controls.Add(Me.ChkEquipMenage)
        Me.GroupBox1.Controls.Add(Me.ChkEquipNettoyage)
        Me.GroupBox1.Controls.Add(Me.ChkEquipementBebe)
        Me.GroupBox1.Controls.Add(Me.ChkEquipAnimauxAccepter)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtsurface)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtNbPersonneMax)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(822, 396)
        Me.GroupBox1.TabIndex = 170
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Equipements / Caractéristiques / Services"
        '
        'txtEmplacement
        '
        Me.txtEmplacement.Location = New System.Drawing.Point(114, 36)
        Me.txtEmplacement.MaxLength = 50
        Me.txtEmplacement.Name = "txtEmplacement"
        Me.txtEmplacement.Size = New System.Drawing.Size(62, 20)
        Me.txtEmplacement.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 307
        Me.Label4.Text = "Emplacement"
        '
        'ChkEquipPiscineCouverte
        '
        Me.ChkEquipPiscineCouverte.AutoSize = True
        Me.ChkEquipPiscineCouverte.Location = New System.Drawing.Point(496, 255)
        Me.ChkEquipPiscineCouverte.Name = "ChkEquipPiscineCouverte"
        Me.ChkEquipPiscineCouverte.Size = New System.Drawing.Size(106, 17)
        Me.ChkEquipPiscineCouverte.TabIndex = 41
        Me.ChkEquipPiscineCouverte.Text = "Piscine Couverte"
        Me.ChkEquipPiscineCouverte.UseVisualStyleBackColor = True
        '
        'CboNbLitBebe
        '
        Me.CboNbLitBebe.ListNombreAAfficher = Nothing
        Me.CboNbLitBebe.Location = New System.Drawing.Point(114, 285)
        Me.CboNbLitBebe.Name = "CboNbLitBebe"
        Me.CboNbLitBebe.SelectedNombre = 0
        Me.CboNbLitBebe.Size = New System.Drawing.Size(44, 22)
        Me.CboNbLitBebe.TabIndex = 9
        '
        'CboNbSalleBain
        '
        Me.CboNbSalleBain.ListNombreAAfficher = Nothing
        Me.CboNbSalleBain.Location = New System.Drawing.Point(114, 201)
        Me.CboNbSalleBain.Name = "CboNbSalleBain"
        Me.CboNbSalleBain.SelectedNombre = 0
        Me.CboNbSalleBain.Size = New System.Drawing.Size(44, 22)
        Me.CboNbSalleBain.TabIndex = 6
        '
        'CboNbLit1P
        '
        Me.CboNbLit1P.ListNombreAAfficher = Nothing
        Me.CboNbLit1P.Location = New System.Drawing.Point(114, 229)
        Me.CboNbLit1P.Name = "CboNbLit1P"
        Me.CboNbLit1P.SelectedNombre = 0
        Me.CboNbLit1P.Size = New System.Drawing.Size(44, 22)
        Me.CboNbLit1P.TabIndex = 7
        '
        'CboNbLit2P
        '
        Me.CboNbLit2P.ListNombreAAfficher = Nothing
        Me.CboNbLit2P.Location = New System.Drawing.Point(114, 257)
        Me.CboNbLit2P.Name = "CboNbLit2P"
        Me.CboNbLit2P.SelectedNombre = 0
        Me.CboNbLit2P.Size = New System.Drawing.Size(44, 22)
        Me.CboNbLit2P.TabIndex = 8
        '
        'CboNbChambre
        '
        Me.CboNbChambre.ListNombreAAfficher = Nothing
        Me.CboNbChambre.Location = New System.Drawing.Point(114, 173)
        Me.CboNbChambre.Name = "CboNbChambre"
        Me.CboNbChambre.SelectedNombre = 0
        Me.CboNbChambre.Size = New System.Drawing.Size(44, 22)
        Me.CboNbChambre.TabIndex = 5
        '
        'CboNbCuisine
        '
        Me.CboNbCuisine.ListNombreAAfficher = Nothing
        Me.CboNbCuisine.Location = New System.Drawing.Point(114, 145)
        Me.CboNbCuisine.Name = "CboNbCuisine"
        Me.CboNbCuisine.SelectedNombre = 0
        Me.CboNbCuisine.Size = New System.Drawing.Size(44, 22)
        Me.CboNbCuisine.TabIndex = 4
        '
        'CboNbPiece
        '
        Me.CboNbPiece.ListNombreAAfficher = Nothing
        Me.CboNbPiece.Location = New System.Drawing.Point(114, 117)
        Me.CboNbPiece.Name = "CboNbPiece"
        Me.CboNbPiece.SelectedNombre = 0
        Me.CboNbPiece.Size = New System.Drawing.Size(44, 22)
        Me.CboNbPiece.TabIndex = 3
        '
        'ChkEquipMiniGolf
        '
        Me.ChkEquipMiniGolf.AutoSize = True
        Me.ChkEquipMiniGolf.Location = New System.Drawing.Point(496, 373)
        Me.ChkEquipMiniGolf.Name = "ChkEquipMiniGolf"
        Me.ChkEquipMiniGolf.Size = New System.Drawing.Size(67, 17)
        Me.ChkEquipMiniGolf.TabIndex = 46
        Me.ChkEquipMiniGolf.Text = "Mini-Golf"
        Me.ChkEquipMiniGolf.UseVisualStyleBackColor = True
        '
        'ChkEquipRefrigirateur
        '
        Me.ChkEquipRefrigirateur.AutoSize = True
        Me.ChkEquipRefrigirateur.Location = New System.Drawing.Point(676, 215)
        Me.ChkEquipRefrigirateur.Name = "ChkEquipRefrigirateur"
        Me.ChkEquipRefrigirateur.Size = New System.Drawing.Size(83, 17)
        Me.ChkEquipRefrigirateur.TabIndex = 52
        Me.ChkEquipRefrigirateur.Text = "Réfrigirateur"
        Me.ChkEquipRefrigirateur.UseVisualStyleBackColor = True
        '
        'ChkEquipPiscineChauffee
        '
        Me.ChkEquipPiscineChauffee.AutoSize = True
        Me.ChkEquipPiscineChauffee.Location = New System.Drawing.Point(496, 235)
        Me.ChkEquipPiscineChauffee.Name = "ChkEquipPiscineChauffee"
        Me.ChkEquipPiscineChauffee.Size = New System.Drawing.Size(106, 17)
        Me.ChkEquipPiscineChauffee.TabIndex = 40
        Me.ChkEquipPiscineChauffee.Text = "Piscine Chauffée"
        Me.ChkEquipPiscineChauffee.UseVisualStyleBackColor = True
        '
        'ChkEquipEauPotable
        '
        Me.ChkEquipEauPotable.AutoSize = True
        Me.ChkEquipEauPotable.Location = New System.Drawing.Point(204, 218)
        Me.ChkEquipEauPotable.Name = "ChkEquipEauPotable"
        Me.ChkEquipEauPotable.Size = New System.Drawing.Size(84, 17)
        Me.ChkEquipEauPotable.TabIndex = 16
        Me.ChkEquipEauPotable.Text = "Eau Potable"
        Me.ChkEquipEauPotable.UseVisualStyleBackColor = True
        '
        'ChkEquipBarbecue
        '
        Me.ChkEquipBarbecue.AutoSize = True
        Me.ChkEquipBarbecue.Location = New System.Drawing.Point(676, 327)
        Me.ChkEquipBarbecue.Name = "ChkEquipBarbecue"
        Me.ChkEquipBarbecue.Size = New System.Drawing.Size(72, 17)
        Me.ChkEquipBarbecue.TabIndex = 57
        Me.ChkEquipBarbecue.Text = "Barbecue"
        Me.ChkEquipBarbecue.UseVisualStyleBackColor = True
        '
        'ChkEquipSalonJardin
        '
        Me.ChkEquipSalonJardin.AutoSize = True
        Me.ChkEquipSalonJardin.Location = New System.Drawing.Point(676, 304)
        Me.ChkEquipSalonJardin.Name = "ChkEquipSalonJardin"
        Me.ChkEquipSalonJardin.Size = New System.Drawing.Size(84, 17)
        Me.ChkEquipSalonJardin.TabIndex = 56
        Me.ChkEquipSalonJardin.Text = "Salon Jardin"
        Me.ChkEquipSalonJardin.UseVisualStyleBackColor = True
        '
        'ChkEquipeInterphone
        '
        Me.ChkEquipeInterphone.AutoSize = True
        Me.ChkEquipeInterphone.Location = New System.Drawing.Point(345, 55)
        Me.ChkEquipeInterphone.Name = "ChkEquipeInterphone"
        Me.ChkEquipeInterphone.Size = New System.Drawing.Size(77, 17)
        Me.ChkEquipeInterphone.TabIndex = 23
        Me.ChkEquipeInterphone.Text = "Interphone"
        Me.ChkEquipeInterphone.UseVisualStyleBackColor = True
        '
        'ChkEquipMeubler
        '
        Me.ChkEquipMeubler.AutoSize = True
        Me.ChkEquipMeubler.Location = New System.Drawing.Point(204, 170)
        Me.ChkEquipMeubler.Name = "ChkEquipMeubler"
        Me.ChkEquipMeubler.Size = New System.Drawing.Size(85, 17)
        Me.ChkEquipMeubler.TabIndex = 15
        Me.ChkEquipMeubler.Text = "Bien Meublé"
        Me.ChkEquipMeubler.UseVisualStyleBackColor = True
        '
        'ChkEquipVaisselle
        '
        Me.ChkEquipVaisselle.AutoSize = True
        Me.ChkEquipVaisselle.Location = New System.Drawing.Point(676, 154)
        Me.ChkEquipVaisselle.Name = "ChkEquipVaisselle"
        Me.ChkEquipVaisselle.Size = New System.Drawing.Size(117, 17)
        Me.ChkEquipVaisselle.TabIndex = 51
        Me.ChkEquipVaisselle.Text = "Fourniture Vaisselle"
        Me.ChkEquipVaisselle.UseVisualStyleBackColor = True
        '
        'ChkEquipBalcon
        '
        Me.ChkEquipBalcon.AutoSize = True
        Me.ChkEquipBalcon.Location = New System.Drawing.Point(204, 55)
        Me.ChkEquipBalcon.Name = "ChkEquipBalcon"
        Me.ChkEquipBalcon.Size = New System.Drawing.Size(59, 17)
        Me.ChkEquipBalcon.TabIndex = 11
        Me.ChkEquipBalcon.Text = "Balcon"
        Me.ChkEquipBalcon.UseVisualStyleBackColor = True
        '
        'ChkEquipAscenseur
        '
        Me.ChkEquipAscenseur.AutoSize = True
        Me.ChkEquipAscenseur.Location = New System.Drawing.Point(345, 34)
        Me.ChkEquipAscenseur.Name = "ChkEquipAscenseur"
        Me.ChkEquipAscenseur.Size = New System.Drawing.Size(76, 17)
        Me.ChkEquipAscenseur.TabIndex = 22
        Me.ChkEquipAscenseur.Text = "Ascenseur"
        Me.ChkEquipAscenseur.UseVisualStyleBackColor = True
        '
        'ChkEquipLinge
        '
        Me.ChkEquipLinge.AutoSize = True
        Me.ChkEquipLinge.Location = New System.Drawing.Point(676, 131)
        Me.ChkEquipLinge.Name = "ChkEquipLinge"
        Me.ChkEquipLinge.Size = New System.Drawing.Size(102, 17)
        Me.ChkEquipLinge.TabIndex = 50
        Me.ChkEquipLinge.Text = "Fourniture Linge"
        Me.ChkEquipLinge.UseVisualStyleBackColor = True
        '
        'ChkEquipCuisineEquipee
        '
        Me.ChkEquipCuisineEquipee.AutoSize = True
        Me.ChkEquipCuisineEquipee.Location = New System.Drawing.Point(345, 170)
        Me.ChkEquipCuisineEquipee.Name = "ChkEquipCuisineEquipee"
        Me.ChkEquipCuisineEquipee.Size = New System.Drawing.Size(101, 17)
        Me.ChkEquipCuisineEquipee.TabIndex = 27
        Me.ChkEquipCuisineEquipee.Text = "Cuisine équipée"
        Me.ChkEquipCuisineEquipee.UseVisualStyleBackColor = True
        '
        'ChkEquipWC
        '
        Me.ChkEquipWC.AutoSize = True
        Me.ChkEquipWC.Location = New System.Drawing.Point(345, 283)
        Me.ChkEquipWC.Name = "ChkEquipWC"
        Me.ChkEquipWC.Size = New System.Drawing.Size(44, 17)
        Me.ChkEquipWC.TabIndex = 31
        Me.ChkEquipWC.Text = "WC"
        Me.ChkEquipWC.UseVisualStyleBackColor = True
        '
        'ChkEquipClimatisation
        '
        Me.ChkEquipClimatisation.AutoSize = True
        Me.ChkEquipClimatisation.Location = New System.Drawing.Point(204, 285)
        Me.ChkEquipClimatisation.Name = "ChkEquipClimatisation"
        Me.ChkEquipClimatisation.Size = New System.Drawing.Size(84, 17)
        Me.ChkEquipClimatisation.TabIndex = 19
        Me.ChkEquipClimatisation.Text = "Climatisation"
        Me.ChkEquipClimatisation.UseVisualStyleBackColor = True
        '
        'ChkEquipSalleManger
        '
        Me.ChkEquipSalleManger.AutoSize = True
        Me.ChkEquipSalleManger.Location = New System.Drawing.Point(345, 147)
        Me.ChkEquipSalleManger.Name = "ChkEquipSalleManger"
        Me.ChkEquipSalleManger.Size = New System.Drawing.Size(96, 17)
        Me.ChkEquipSalleManger.TabIndex = 26
        Me.ChkEquipSalleManger.Text = "Salle à manger"
        Me.ChkEquipSalleManger.UseVisualStyleBackColor = True
        '
        'ChkEquipParkingFermer
        '
        Me.ChkEquipParkingFermer.AutoSize = True
        Me.ChkEquipParkingFermer.Location = New System.Drawing.Point(345, 124)
        Me.ChkEquipParkingFermer.Name = "ChkEquipParkingFermer"
        Me.ChkEquipParkingFermer.Size = New System.Drawing.Size(91, 17)
        Me.ChkEquipParkingFermer.TabIndex = 25
        Me.ChkEquipParkingFermer.Text = "Parking fermé"
        Me.ChkEquipParkingFermer.UseVisualStyleBackColor = True
        '
        'ChkEquipJardinClos
        '
        Me.ChkEquipJardinClos.AutoSize = True
        Me.ChkEquipJardinClos.Location = New System.Drawing.Point(345, 102)
        Me.ChkEquipJardinClos.Name = "ChkEquipJardinClos"
        Me.ChkEquipJardinClos.Size = New System.Drawing.Size(76, 17)
        Me.ChkEquipJardinClos.TabIndex = 24
        Me.ChkEquipJardinClos.Text = "Jardin clos"
        Me.ChkEquipJardinClos.UseVisualStyleBackColor = True
        '
        'ChkEquipMaitreNageur
        '
        Me.ChkEquipMaitreNageur.AutoSize = True
        Me.ChkEquipMaitreNageur.Location = New System.Drawing.Point(496, 127)
        Me.ChkEquipMaitreNageur.Name = "ChkEquipMaitreNageur"
        Me.ChkEquipMaitreNageur.Size = New System.Drawing.Size(93, 17)
        Me.ChkEquipMaitreNageur.TabIndex = 36
        Me.ChkEquipMaitreNageur.Text = "Maître nageur"
        Me.ChkEquipMaitreNageur.UseVisualStyleBackColor = True
        '
        'ChkEquipAccesHandicap
        '
        Me.ChkEquipAccesHandicap.AutoSize = True
        Me.ChkEquipAccesHandicap.Location = New System.Drawing.Point(204, 101)
        Me.ChkEquipAccesHandicap.Name = "ChkEquipAccesHandicap"
        Me.ChkEquipAccesHandicap.Size = New System.Drawing.Size(111, 17)
        Me.ChkEquipAccesHandicap.TabIndex = 12
        Me.ChkEquipAccesHandicap.Text = "Accès Handicapé"
        Me.ChkEquipAccesHandicap.UseVisualStyleBackColor = True
        '
        'ChkEquipPiscine
        '
        Me.ChkEquipPiscine.AutoSize = True
        Me.ChkEquipPiscine.Location = New System.Drawing.Point(496, 214)
        Me.ChkEquipPiscine.Name = "ChkEquipPiscine"
        Me.ChkEquipPiscine.Size = New System.Drawing.Size(60, 17)
        Me.ChkEquipPiscine.TabIndex = 39
        Me.ChkEquipPiscine.Text = "Piscine"
        Me.ChkEquipPiscine.UseVisualStyleBackColor = True
        '
        'ChkEquipWcSeparer
        '
        Me.ChkEquipWcSeparer.AutoSize = True
        Me.ChkEquipWcSeparer.Location = New System.Drawing.Point(345, 306)
        Me.ChkEquipWcSeparer.Name = "ChkEquipWcSeparer"
        Me.ChkEquipWcSeparer.Size = New System.Drawing.Size(79, 17)
        Me.ChkEquipWcSeparer.TabIndex = 32
        Me.ChkEquipWcSeparer.Text = "WC séparé"
        Me.ChkEquipWcSeparer.UseVisualStyleBackColor = True
        '
        'ChkEquipSanitaire
        '
        Me.ChkEquipSanitaire.AutoSize = True
        Me.ChkEquipSanitaire.Location = New System.Drawing.Point(345, 214)
        Me.ChkEquipSanitaire.Name = "ChkEquipSanitaire"
        Me.ChkEquipSanitaire.Size = New System.Drawing.Size(67, 17)
        Me.ChkEquipSanitaire.TabIndex = 28
        Me.ChkEquipSanitaire.Text = "Sanitaire"
        Me.ChkEquipSanitaire.UseVisualStyleBackColor = True
        '
        'ChkEquipDouche
        '
        Me.ChkEquipDouche.AutoSize = True
        Me.ChkEquipDouche.Location = New System.Drawing.Point(345, 237)
        Me.ChkEquipDouche.Name = "ChkEquipDouche"
        Me.ChkEquipDouche.Size = New System.Drawing.Size(64, 17)
        Me.ChkEquipDouche.TabIndex = 29
        Me.ChkEquipDouche.Text = "Douche"
        Me.ChkEquipDouche.UseVisualStyleBackColor = True
        '
        'ChkEquipParking
        '
        Me.ChkEquipParking.AutoSize = True
        Me.ChkEquipParking.Location = New System.Drawing.Point(496, 55)
        Me.ChkEquipParking.Name = "ChkEquipParking"
        Me.ChkEquipParking.Size = New System.Drawing.Size(62, 17)
        Me.ChkEquipParking.TabIndex = 34
        Me.ChkEquipParking.Text = "Parking"
        Me.ChkEquipParking.UseVisualStyleBackColor = True
        '
        'ChkEquipOrdinateur
        '
        Me.ChkEquipOrdinateur.AutoSize = True
        Me.ChkEquipOrdinateur.Location = New System.Drawing.Point(676, 349)
        Me.ChkEquipOrdinateur.Name = "ChkEquipOrdinateur"
        Me.ChkEquipOrdinateur.Size = New System.Drawing.Size(75, 17)
        Me.ChkEquipOrdinateur.TabIndex = 58
        Me.ChkEquipOrdinateur.Text = "Ordinateur"
        Me.ChkEquipOrdinateur.UseVisualStyleBackColor = True
        '
        'ChkEquipJeuAdulte
        '
        Me.ChkEquipJeuAdulte.AutoSize = True
        Me.ChkEquipJeuAdulte.Location = New System.Drawing.Point(496, 323)
        Me.ChkEquipJeuAdulte.Name = "ChkEquipJeuAdulte"
        Me.ChkEquipJeuAdulte.Size = New System.Drawing.Size(99, 17)
        Me.ChkEquipJeuAdulte.TabIndex = 44
        Me.ChkEquipJeuAdulte.Text = "Jeu pour adulte"
        Me.ChkEquipJeuAdulte.UseVisualStyleBackColor = True
        '
        'ChkEquipCheminee
        '
        Me.ChkEquipCheminee.AutoSize = True
        Me.ChkEquipCheminee.Location = New System.Drawing.Point(676, 55)
        Me.ChkEquipCheminee.Name = "ChkEquipCheminee"
        Me.ChkEquipCheminee.Size = New System.Drawing.Size(73, 17)
        Me.ChkEquipCheminee.TabIndex = 48
        Me.ChkEquipCheminee.Text = "Cheminée"
        Me.ChkEquipCheminee.UseVisualStyleBackColor = True
        '
        'ChkJardin
        '
        Me.ChkJardin.AutoSize = True
        Me.ChkJardin.Location = New System.Drawing.Point(496, 34)
        Me.ChkJardin.Name = "ChkJardin"
        Me.ChkJardin.Size = New System.Drawing.Size(54, 17)
        Me.ChkJardin.TabIndex = 33
        Me.ChkJardin.Text = "Jardin"
        Me.ChkJardin.UseVisualStyleBackColor = True
        '
        'ChkEquipJeuEnfant
        '
        Me.ChkEquipJeuEnfant.AutoSize = True
        Me.ChkEquipJeuEnfant.Location = New System.Drawing.Point(496, 350)
        Me.ChkEquipJeuEnfant.Name = "ChkEquipJeuEnfant"
        Me.ChkEquipJeuEnfant.Size = New System.Drawing.Size(100, 17)
        Me.ChkEquipJeuEnfant.TabIndex = 45
        Me.ChkEquipJeuEnfant.Text = "Jeu pour enfant"
        Me.ChkEquipJeuEnfant.UseVisualStyleBackColor = True
        '
        'ChkEquipLaveLinge
        '
        Me.ChkEquipLaveLinge.AutoSize = True
        Me.ChkEquipLaveLinge.Location = New System.Drawing.Point(676, 259)
        Me.ChkEquipLaveLinge.Name = "ChkEquipLaveLinge"
        Me.ChkEquipLaveLinge.Size = New System.Drawing.Size(79, 17)
        Me.ChkEquipLaveLinge.TabIndex = 54
        Me.ChkEquipLaveLinge.Text = "Lave Linge"
        Me.ChkEquipLaveLinge.UseVisualStyleBackColor = True
        '
        'ChkEquipCave
        '
        Me.ChkEquipCave.AutoSize = True
        Me.ChkEquipCave.Location = New System.Drawing.Point(204, 36)
        Me.ChkEquipCave.Name = "ChkEquipCave"
        Me.ChkEquipCave.Size = New System.Drawing.Size(51, 17)
        Me.ChkEquipCave.TabIndex = 10
        Me.ChkEquipCave.Text = "Cave"
        Me.ChkEquipCave.UseVisualStyleBackColor = True
        '
        'ChkEquipLaveVaisselle
        '
        Me.ChkEquipLaveVaisselle.AutoSize = True
        Me.ChkEquipLaveVaisselle.Location = New System.Drawing.Point(676, 236)
        Me.ChkEquipLaveVaisselle.Name = "ChkEquipLaveVaisselle"
        Me.ChkEquipLaveVaisselle.Size = New System.Drawing.Size(94, 17)
        Me.ChkEquipLaveVaisselle.TabIndex = 53
        Me.ChkEquipLaveVaisselle.Text = "Lave Vaisselle"
        Me.ChkEquipLaveVaisselle.UseVisualStyleBackColor = True
        '
        'ChkEquipJacuzzy
        '
        Me.ChkEquipJacuzzy.AutoSize = True
        Me.ChkEquipJacuzzy.Location = New System.Drawing.Point(496, 300)
        Me.ChkEquipJacuzzy.Name = "ChkEquipJacuzzy"
        Me.ChkEquipJacuzzy.Size = New System.Drawing.Size(95, 17)
        Me.ChkEquipJacuzzy.TabIndex = 43
        Me.ChkEquipJacuzzy.Text = "Sauna, jacuzzi"
        Me.ChkEquipJacuzzy.UseVisualStyleBackColor = True
        '
        'ChkEquipTerrasse
        '
        Me.ChkEquipTerrasse.AutoSize = True
        Me.ChkEquipTerrasse.Location = New System.Drawing.Point(676, 34)
        Me.ChkEquipTerrasse.Name = "ChkEquipTerrasse"
        Me.ChkEquipTerrasse.Size = New System.Drawing.Size(67, 17)
        Me.ChkEquipTerrasse.TabIndex = 47
        Me.ChkEquipTerrasse.Text = "Terrasse"
        Me.ChkEquipTerrasse.UseVisualStyleBackColor = True
        '
        'ChkEquipTobogganAqua
        '
        Me.ChkEquipTobogganAqua.AutoSize = True
        Me.ChkEquipTobogganAqua.Location = New System.Drawing.Point(496, 277)
        Me.ChkEquipTobogganAqua.Name = "ChkEquipTobogganAqua"
        Me.ChkEquipTobogganAqua.Size = New System.Drawing.Size(126, 17)
        Me.ChkEquipTobogganAqua.TabIndex = 42
        Me.ChkEquipTobogganAqua.Text = "Toboggan Aquatique"
        Me.ChkEquipTobogganAqua.UseVisualStyleBackColor = True
        '
        'ChkEquipElectricite
        '
        Me.ChkEquipElectricite.AutoSize = True
        Me.ChkEquipElectricite.Location = New System.Drawing.Point(204, 242)
        Me.ChkEquipElectricite.Name = "ChkEquipElectricite"
        Me.ChkEquipElectricite.Size = New System.Drawing.Size(72, 17)
        Me.ChkEquipElectricite.TabIndex = 17
        Me.ChkEquipElectricite.Text = "Electricité"
        Me.ChkEquipElectricite.UseVisualStyleBackColor = True
        '
        'ChkEquipBaignoire
        '
        Me.ChkEquipBaignoire.AutoSize = True
        Me.ChkEquipBaignoire.Location = New System.Drawing.Point(345, 260)
        Me.ChkEquipBaignoire.Name = "ChkEquipBaignoire"
        Me.ChkEquipBaignoire.Size = New System.Drawing.Size(70, 17)
        Me.ChkEquipBaignoire.TabIndex = 30
        Me.ChkEquipBaignoire.Text = "Baignoire"
        Me.ChkEquipBaignoire.UseVisualStyleBackColor = True
        '
        'ChkEquipInternet
        '
        Me.ChkEquipInternet.AutoSize = True
        Me.ChkEquipInternet.Location = New System.Drawing.Point(204, 331)
        Me.ChkEquipInternet.Name = "ChkEquipInternet"
        Me.ChkEquipInternet.Size = New System.Drawing.Size(62, 17)
        Me.ChkEquipInternet.TabIndex = 21
        Me.ChkEquipInternet.Text = "Internet"
        Me.ChkEquipInternet.UseVisualStyleBackColor = True
        '
        'ChkEquipMicroOnde
        '
        Me.ChkEquipMicroOnde.AutoSize = True
        Me.ChkEquipMicroOnde.Location = New System.Drawing.Point(676, 282)
        Me.ChkEquipMicroOnde.Name = "ChkEquipMicroOnde"
        Me.ChkEquipMicroOnde.Size = New System.Drawing.Size(84, 17)
        Me.ChkEquipMicroOnde.TabIndex = 55
        Me.ChkEquipMicroOnde.Text = "Micro-ondes"
        Me.ChkEquipMicroOnde.UseVisualStyleBackColor = True
        '
        'ChkEquipDrap
        '
        Me.ChkEquipDrap.AutoSize = True
        Me.ChkEquipDrap.Location = New System.Drawing.Point(676, 108)
        Me.ChkEquipDrap.Name = "ChkEquipDrap"
        Me.ChkEquipDrap.Size = New System.Drawing.Size(104, 17)
        Me.ChkEquipDrap.TabIndex = 49
        Me.ChkEquipDrap.Text = "Fourniture Draps"
        Me.ChkEquipDrap.UseVisualStyleBackColor = True
        '
        'ChkEquipWifi
        '
        Me.ChkEquipWifi.AutoSize = True
        Me.ChkEquipWifi.Location = New System.Drawing.Point(204, 308)
        Me.ChkEquipWifi.Name = "ChkEquipWifi"
        Me.ChkEquipWifi.Size = New System.Drawing.Size(44, 17)
        Me.ChkEquipWifi.TabIndex = 20
        Me.ChkEquipWifi.Text = "Wifi"
        Me.ChkEquipWifi.UseVisualStyleBackColor = True
        '
        'ChkEquipGardien
        '
        Me.ChkEquipGardien.AutoSize = True
        Me.ChkEquipGardien.Location = New System.Drawing.Point(496, 104)
        Me.ChkEquipGardien.Name = "ChkEquipGardien"
        Me.ChkEquipGardien.Size = New System.Drawing.Size(63, 17)
        Me.ChkEquipGardien.TabIndex = 35
        Me.ChkEquipGardien.Text = "Gardien"
        Me.ChkEquipGardien.UseVisualStyleBackColor = True
        '
        'ChkEquipChauffage
        '
        Me.ChkEquipChauffage.AutoSize = True
        Me.ChkEquipChauffage.Location = New System.Drawing.Point(204, 264)
        Me.ChkEquipChauffage.Name = "ChkEquipChauffage"
        Me.ChkEquipChauffage.Size = New System.Drawing.Size(75, 17)
        Me.ChkEquipChauffage.TabIndex = 18
        Me.ChkEquipChauffage.Text = "Chauffage"
        Me.ChkEquipChauffage.UseVisualStyleBackColor = True
        '
        'ChkEquipMenage
        '
        Me.ChkEquipMenage.AutoSize = True
        Me.ChkEquipMenage.Location = New System.Drawing.Point(496, 147)
        Me.ChkEquipMenage.Name = "ChkEquipMenage"
        Me.ChkEquipMenage.Size = New System.Drawing.Size(117, 17)
        Me.ChkEquipMenage.TabIndex = 37
        Me.ChkEquipMenage.Text = "Femme de Ménage"
        Me.ChkEquipMenage.UseVisualStyleBackColor = True
        '
        'ChkEquipNettoyage
        '
        Me.ChkEquipNettoyage.AutoSize = True
        Me.ChkEquipNettoyage.Location = New System.Drawing.Point(496, 170)
        Me.ChkEquipNettoyage.Name = "ChkEquipNettoyage"
        Me.ChkEquipNettoyage.Size = New System.Drawing.Size(130, 17)
        Me.ChkEquipNettoyage.TabIndex = 38
        Me.ChkEquipNettoyage.Text = "Agence de Nettoyage"
        Me.ChkEquipNettoyage.UseVisualStyleBackColor = True
        '
        'ChkEquipementBebe
        '
        Me.ChkEquipementBebe.AutoSize = True
        Me.ChkEquipementBebe.Location = New System.Drawing.Point(204, 147)
        Me.ChkEquipementBebe.Name = "ChkEquipementBebe"
        Me.ChkEquipementBebe.Size = New System.Drawing.Size(109, 17)
        Me.ChkEquipementBebe.TabIndex = 14
        Me.ChkEquipementBebe.Text = "Equipement bébé"
        Me.ChkEquipementBebe.UseVisualStyleBackColor = True
        '
        'ChkEquipAnimauxAccepter
        '
        Me.ChkEquipAnimauxAccepter.AutoSize = True
        Me.ChkEquipAnimauxAccepter.Location = New System.Drawing.Point(204, 124)
        Me.ChkEquipAnimauxAccepter.Name = "ChkEquipAnimauxAccepter"
        Me.ChkEquipAnimauxAccepter.Size = New System.Drawing.Size(113, 17)
        Me.ChkEquipAnimauxAccepter.TabIndex = 13
        Me.ChkEquipAnimauxAccepter.Text = "Animaux acceptés"
        Me.ChkEquipAnimauxAccepter.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(24, 175)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 13)
        Me.Label18.TabIndex = 240
        Me.Label18.Text = "Nb chambre"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(25, 145)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 13)
        Me.Label15.TabIndex = 236
        Me.Label15.Text = "Nb cuisine"
        '
        'txtsurface
        '
        Me.txtsurface.Location = New System.Drawing.Point(114, 62)
        Me.txtsurface.MaxLength = 50
        Me.txtsurface.Name = "txtsurface"
        Me.txtsurface.Size = New System.Drawing.Size(62, 20)
        Me.txtsurface.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 228
        Me.Label10.Text = "Surface"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 230
        Me.Label11.Text = "Nb pièce"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(25, 202)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 234
        Me.Label14.Text = "Nb salle de bain"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 257)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 246
        Me.Label2.Text = "Nb lit 2 Places"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 229)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 13)
        Me.Label17.TabIndex = 239
        Me.Label17.Text = "Nb lit 1 Place"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 287)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 248
        Me.Label3.Text = "Nb lit bébé"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 244
        Me.Label1.Text = "Capacité max."
        '
        'txtNbPersonneMax
        '
        Me.txtNbPersonneMax.Location = New System.Drawing.Point(114, 88)
        Me.txtNbPersonneMax.MaxLength = 50
        Me.txtNbPersonneMax.Name = "txtNbPersonneMax"
        Me.txtNbPersonneMax.Size = New System.Drawing.Size(62, 20)
        Me.txtNbPersonneMax.TabIndex = 2
        '
        'CtrlBienImmoTab2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlBienImmoTab2"
        Me.Size = New System.Drawing.Size(850, 413)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkEquipBarbecue As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipSalonJardin As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipeInterphone As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipMeubler As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipVaisselle As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipBalcon As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipAscenseur As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipLinge As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipCuisineEquipee As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipWC As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipClimatisation As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipSalleManger As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipParkingFermer As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipJardinClos As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipMaitreNageur As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipAccesHandicap As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipPiscine As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipWcSeparer As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipSanitaire As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipDouche As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipParking As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipOrdinateur As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipJeuAdulte As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipCheminee As System.Windows.Forms.CheckBox
    Friend WithEvents ChkJardin As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipJeuEnfant As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipLaveLinge As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipCave As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipLaveVaisselle As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipJacuzzy As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipTerrasse As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipTobogganAqua As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipElectricite As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipBaignoire As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipInternet As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipMicroOnde As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipDrap As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipWifi As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipGardien As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipChauffage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipMenage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipNettoyage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipementBebe As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipAnimauxAccepter As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtsurface As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNbPersonneMax As System.Windows.Forms.TextBox
    Friend WithEvents ChkEquipEauPotable As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipPiscineChauffee As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipRefrigirateur As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEquipMiniGolf As System.Windows.Forms.CheckBox
    Friend WithEvents CboNbLitBebe As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbSalleBain As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbLit1P As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbLit2P As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbChambre As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbCuisine As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents CboNbPiece As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents ChkEquipPiscineCouverte As System.Windows.Forms.CheckBox
    Friend WithEvents txtEmplacement As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
