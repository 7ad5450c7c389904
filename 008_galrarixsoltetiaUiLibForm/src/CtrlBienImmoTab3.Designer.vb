<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlBienImmoTab3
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtEvtConnus = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtComplementProximitr = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LabelFerme2 = New System.Windows.Forms.Label()
        Me.CboKmFerme = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelFerme1 = New System.Windows.Forms.Label()
        Me.ChkProximiteFerme = New System.Windows.Forms.CheckBox()
        Me.LabelThalasso1 = New System.Windows.Forms.Label()
        Me.LabelThalasso2 = New System.Windows.Forms.Label()
        Me.CboKmThalasso = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteThalasso = New System.Windows.Forms.CheckBox()
        Me.LabelCasino2 = New System.Windows.Forms.Label()
        Me.CboKmCasino = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelCasino1 = New System.Windows.Forms.Label()
        Me.ChkProximiteCasino = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteDiscotheque = New System.Windows.Forms.CheckBox()
        Me.ChkProximitePiscine = New System.Windows.Forms.CheckBox()
        Me.LabelRestaurant2 = New System.Windows.Forms.Label()
        Me.CboKmRestaurant = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelRestaurant1 = New System.Windows.Forms.Label()
        Me.ChkProximiteRestaurant = New System.Windows.Forms.CheckBox()
        Me.LabelDiscotheque1 = New System.Windows.Forms.Label()
        Me.LabelDiscotheque2 = New System.Windows.Forms.Label()
        Me.CboKmDiscotheque = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelLoisirPiscine2 = New System.Windows.Forms.Label()
        Me.CboKmPiscine = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelLoisirPiscine1 = New System.Windows.Forms.Label()
        Me.ChkProximiteMetro = New System.Windows.Forms.CheckBox()
        Me.LabelAeroport1 = New System.Windows.Forms.Label()
        Me.LabelAeroport2 = New System.Windows.Forms.Label()
        Me.CboKmAeroport = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteAeroport = New System.Windows.Forms.CheckBox()
        Me.LabelGare2 = New System.Windows.Forms.Label()
        Me.LabelMetro2 = New System.Windows.Forms.Label()
        Me.ChkProximiteGare = New System.Windows.Forms.CheckBox()
        Me.LabelMetro1 = New System.Windows.Forms.Label()
        Me.CboKmGare = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmMetro = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelGare1 = New System.Windows.Forms.Label()
        Me.LabelCommerce1 = New System.Windows.Forms.Label()
        Me.LabelCommerce2 = New System.Windows.Forms.Label()
        Me.ChkProximiteCommerce = New System.Windows.Forms.CheckBox()
        Me.CboKmCommerce = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelForetParc1 = New System.Windows.Forms.Label()
        Me.LabelForetParc2 = New System.Windows.Forms.Label()
        Me.CboKmForetParc = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteForetParc = New System.Windows.Forms.CheckBox()
        Me.LabelCampagne1 = New System.Windows.Forms.Label()
        Me.LabelCampagne2 = New System.Windows.Forms.Label()
        Me.CboKmCampagne = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteCampagne = New System.Windows.Forms.CheckBox()
        Me.LabelMontagne1 = New System.Windows.Forms.Label()
        Me.LabelLac1 = New System.Windows.Forms.Label()
        Me.LabelRiviere1 = New System.Windows.Forms.Label()
        Me.LabelMontagne2 = New System.Windows.Forms.Label()
        Me.LabelLac2 = New System.Windows.Forms.Label()
        Me.LabelRiviere2 = New System.Windows.Forms.Label()
        Me.CboKmRiviere = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmLac = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmMontagne = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmMer = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelMer2 = New System.Windows.Forms.Label()
        Me.LabelMer1 = New System.Windows.Forms.Label()
        Me.chkProximiteMontagne = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteMer = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteRiviere = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteLac = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkProximitePlongee = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteTennis = New System.Windows.Forms.CheckBox()
        Me.LabelPlongee1 = New System.Windows.Forms.Label()
        Me.CboKmPlongee = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelRando2 = New System.Windows.Forms.Label()
        Me.LabelTennis2 = New System.Windows.Forms.Label()
        Me.LabelPlongee2 = New System.Windows.Forms.Label()
        Me.LabelSkiFond2 = New System.Windows.Forms.Label()
        Me.LabelSkiPiste2 = New System.Windows.Forms.Label()
        Me.LabelEscalade2 = New System.Windows.Forms.Label()
        Me.LabelPeche2 = New System.Windows.Forms.Label()
        Me.LabelSportAerien2 = New System.Windows.Forms.Label()
        Me.LabelSportNautique2 = New System.Windows.Forms.Label()
        Me.LabelEquitation2 = New System.Windows.Forms.Label()
        Me.LabelVelo2 = New System.Windows.Forms.Label()
        Me.LabelBaignade2 = New System.Windows.Forms.Label()
        Me.CboKmBaignade = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelBaignade1 = New System.Windows.Forms.Label()
        Me.ChkProximiteBaignade = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteRandonnee = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteVelo = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteEquitation = New System.Windows.Forms.CheckBox()
        Me.CboKmEquitation = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmVelo = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmRandonnee = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmTennis = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.LabelVelo1 = New System.Windows.Forms.Label()
        Me.LabelRando1 = New System.Windows.Forms.Label()
        Me.LabelTennis1 = New System.Windows.Forms.Label()
        Me.LabelSportAerien1 = New System.Windows.Forms.Label()
        Me.LabelSportNautique1 = New System.Windows.Forms.Label()
        Me.LabelEquitation1 = New System.Windows.Forms.Label()
        Me.CboKmSportAerien = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmSportNautique = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteSportNautique = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteSportAerien = New System.Windows.Forms.CheckBox()
        Me.CboKmPeche = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximitePeche = New System.Windows.Forms.CheckBox()
        Me.CboKmEscalade = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteEscalade = New System.Windows.Forms.CheckBox()
        Me.LabelEscalade1 = New System.Windows.Forms.Label()
        Me.LabelPeche1 = New System.Windows.Forms.Label()
        Me.LabelSkiFond1 = New System.Windows.Forms.Label()
        Me.LabelSkiPiste1 = New System.Windows.Forms.Label()
        Me.CboKmSkiPiste = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.CboKmSkiFond = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.ChkProximiteSkiPiste = New System.Windows.Forms.CheckBox()
        Me.ChkProximiteSkiFond = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtEvtConnus)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.txtComplementProximitr)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(824, 394)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Loisirs et commodités à proximité"
        '
        'TxtEvtConnus
        '
        Me.TxtEvtConnus.Location = New System.Drawing.Point(487, 340)
        Me.TxtEvtConnus.Multiline = True
        Me.TxtEvtConnus.Name = "TxtEvtConnus"
        Me.TxtEvtConnus.Size = New System.Drawing.Size(308, 48)
        Me.TxtEvtConnus.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(489, 325)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(105, 13)
        Me.Label42.TabIndex = 331
        Me.Label42.Text = "Evenements Connus"
        '
        'txtComplementProximitr
        '
        Me.txtComplementProximitr.Location = New System.Drawing.Point(487, 236)
        Me.txtComplementProximitr.Multiline = True
        Me.txtComplementProximitr.Name = "txtComplementProximitr"
        Me.txtComplementProximitr.Size = New System.Drawing.Size(308, 85)
        Me.txtComplementProximitr.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(489, 220)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(166, 13)
        Me.Label30.TabIndex = 329
        Me.Label30.Text = "Complément Losirs et commodités"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.LabelFerme2)
        Me.GroupBox4.Controls.Add(Me.CboKmFerme)
        Me.GroupBox4.Controls.Add(Me.LabelFerme1)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteFerme)
        Me.GroupBox4.Controls.Add(Me.LabelThalasso1)
        Me.GroupBox4.Controls.Add(Me.LabelThalasso2)
        Me.GroupBox4.Controls.Add(Me.CboKmThalasso)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteThalasso)
        Me.GroupBox4.Controls.Add(Me.LabelCasino2)
        Me.GroupBox4.Controls.Add(Me.CboKmCasino)
        Me.GroupBox4.Controls.Add(Me.LabelCasino1)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteCasino)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteDiscotheque)
        Me.GroupBox4.Controls.Add(Me.ChkProximitePiscine)
        Me.GroupBox4.Controls.Add(Me.LabelRestaurant2)
        Me.GroupBox4.Controls.Add(Me.CboKmRestaurant)
        Me.GroupBox4.Controls.Add(Me.LabelRestaurant1)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteRestaurant)
        Me.GroupBox4.Controls.Add(Me.LabelDiscotheque1)
        Me.GroupBox4.Controls.Add(Me.LabelDiscotheque2)
        Me.GroupBox4.Controls.Add(Me.CboKmDiscotheque)
        Me.GroupBox4.Controls.Add(Me.LabelLoisirPiscine2)
        Me.GroupBox4.Controls.Add(Me.CboKmPiscine)
        Me.GroupBox4.Controls.Add(Me.LabelLoisirPiscine1)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteMetro)
        Me.GroupBox4.Controls.Add(Me.LabelAeroport1)
        Me.GroupBox4.Controls.Add(Me.LabelAeroport2)
        Me.GroupBox4.Controls.Add(Me.CboKmAeroport)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteAeroport)
        Me.GroupBox4.Controls.Add(Me.LabelGare2)
        Me.GroupBox4.Controls.Add(Me.LabelMetro2)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteGare)
        Me.GroupBox4.Controls.Add(Me.LabelMetro1)
        Me.GroupBox4.Controls.Add(Me.CboKmGare)
        Me.GroupBox4.Controls.Add(Me.CboKmMetro)
        Me.GroupBox4.Controls.Add(Me.LabelGare1)
        Me.GroupBox4.Controls.Add(Me.LabelCommerce1)
        Me.GroupBox4.Controls.Add(Me.LabelCommerce2)
        Me.GroupBox4.Controls.Add(Me.ChkProximiteCommerce)
        Me.GroupBox4.Controls.Add(Me.CboKmCommerce)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 220)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(475, 168)
        Me.GroupBox4.TabIndex = 328
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Commodités"
        '
        'LabelFerme2
        '
        Me.LabelFerme2.AutoSize = True
        Me.LabelFerme2.Enabled = False
        Me.LabelFerme2.Location = New System.Drawing.Point(419, 137)
        Me.LabelFerme2.Name = "LabelFerme2"
        Me.LabelFerme2.Size = New System.Drawing.Size(21, 13)
        Me.LabelFerme2.TabIndex = 433
        Me.LabelFerme2.Text = "km"
        Me.LabelFerme2.Visible = False
        '
        'CboKmFerme
        '
        Me.CboKmFerme.Enabled = False
        Me.CboKmFerme.ListNombreAAfficher = Nothing
        Me.CboKmFerme.Location = New System.Drawing.Point(371, 133)
        Me.CboKmFerme.Name = "CboKmFerme"
        Me.CboKmFerme.SelectedNombre = 0
        Me.CboKmFerme.Size = New System.Drawing.Size(43, 22)
        Me.CboKmFerme.TabIndex = 19
        Me.CboKmFerme.Visible = False
        '
        'LabelFerme1
        '
        Me.LabelFerme1.AutoSize = True
        Me.LabelFerme1.Enabled = False
        Me.LabelFerme1.Location = New System.Drawing.Point(331, 139)
        Me.LabelFerme1.Name = "LabelFerme1"
        Me.LabelFerme1.Size = New System.Drawing.Size(34, 13)
        Me.LabelFerme1.TabIndex = 431
        Me.LabelFerme1.Text = "à - de"
        Me.LabelFerme1.Visible = False
        '
        'ChkProximiteFerme
        '
        Me.ChkProximiteFerme.AutoSize = True
        Me.ChkProximiteFerme.Location = New System.Drawing.Point(248, 138)
        Me.ChkProximiteFerme.Name = "ChkProximiteFerme"
        Me.ChkProximiteFerme.Size = New System.Drawing.Size(55, 17)
        Me.ChkProximiteFerme.TabIndex = 18
        Me.ChkProximiteFerme.Text = "Ferme"
        Me.ChkProximiteFerme.UseVisualStyleBackColor = True
        '
        'LabelThalasso1
        '
        Me.LabelThalasso1.AutoSize = True
        Me.LabelThalasso1.Enabled = False
        Me.LabelThalasso1.Location = New System.Drawing.Point(331, 81)
        Me.LabelThalasso1.Name = "LabelThalasso1"
        Me.LabelThalasso1.Size = New System.Drawing.Size(34, 13)
        Me.LabelThalasso1.TabIndex = 17
        Me.LabelThalasso1.Text = "à - de"
        Me.LabelThalasso1.Visible = False
        '
        'LabelThalasso2
        '
        Me.LabelThalasso2.AutoSize = True
        Me.LabelThalasso2.Enabled = False
        Me.LabelThalasso2.Location = New System.Drawing.Point(420, 79)
        Me.LabelThalasso2.Name = "LabelThalasso2"
        Me.LabelThalasso2.Size = New System.Drawing.Size(21, 13)
        Me.LabelThalasso2.TabIndex = 428
        Me.LabelThalasso2.Text = "km"
        Me.LabelThalasso2.Visible = False
        '
        'CboKmThalasso
        '
        Me.CboKmThalasso.Enabled = False
        Me.CboKmThalasso.ListNombreAAfficher = Nothing
        Me.CboKmThalasso.Location = New System.Drawing.Point(371, 77)
        Me.CboKmThalasso.Name = "CboKmThalasso"
        Me.CboKmThalasso.SelectedNombre = 0
        Me.CboKmThalasso.Size = New System.Drawing.Size(43, 22)
        Me.CboKmThalasso.TabIndex = 15
        Me.CboKmThalasso.Visible = False
        '
        'ChkProximiteThalasso
        '
        Me.ChkProximiteThalasso.AutoSize = True
        Me.ChkProximiteThalasso.Location = New System.Drawing.Point(248, 73)
        Me.ChkProximiteThalasso.Name = "ChkProximiteThalasso"
        Me.ChkProximiteThalasso.Size = New System.Drawing.Size(80, 30)
        Me.ChkProximiteThalasso.TabIndex = 14
        Me.ChkProximiteThalasso.Text = "Thalasso / " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Thermes"
        Me.ChkProximiteThalasso.UseVisualStyleBackColor = True
        '
        'LabelCasino2
        '
        Me.LabelCasino2.AutoSize = True
        Me.LabelCasino2.Enabled = False
        Me.LabelCasino2.Location = New System.Drawing.Point(419, 109)
        Me.LabelCasino2.Name = "LabelCasino2"
        Me.LabelCasino2.Size = New System.Drawing.Size(21, 13)
        Me.LabelCasino2.TabIndex = 425
        Me.LabelCasino2.Text = "km"
        Me.LabelCasino2.Visible = False
        '
        'CboKmCasino
        '
        Me.CboKmCasino.Enabled = False
        Me.CboKmCasino.ListNombreAAfficher = Nothing
        Me.CboKmCasino.Location = New System.Drawing.Point(371, 105)
        Me.CboKmCasino.Name = "CboKmCasino"
        Me.CboKmCasino.SelectedNombre = 0
        Me.CboKmCasino.Size = New System.Drawing.Size(43, 22)
        Me.CboKmCasino.TabIndex = 17
        Me.CboKmCasino.Visible = False
        '
        'LabelCasino1
        '
        Me.LabelCasino1.AutoSize = True
        Me.LabelCasino1.Enabled = False
        Me.LabelCasino1.Location = New System.Drawing.Point(331, 111)
        Me.LabelCasino1.Name = "LabelCasino1"
        Me.LabelCasino1.Size = New System.Drawing.Size(34, 13)
        Me.LabelCasino1.TabIndex = 423
        Me.LabelCasino1.Text = "à - de"
        Me.LabelCasino1.Visible = False
        '
        'ChkProximiteCasino
        '
        Me.ChkProximiteCasino.AutoSize = True
        Me.ChkProximiteCasino.Location = New System.Drawing.Point(248, 110)
        Me.ChkProximiteCasino.Name = "ChkProximiteCasino"
        Me.ChkProximiteCasino.Size = New System.Drawing.Size(58, 17)
        Me.ChkProximiteCasino.TabIndex = 16
        Me.ChkProximiteCasino.Text = "Casino"
        Me.ChkProximiteCasino.UseVisualStyleBackColor = True
        '
        'ChkProximiteDiscotheque
        '
        Me.ChkProximiteDiscotheque.AutoSize = True
        Me.ChkProximiteDiscotheque.Location = New System.Drawing.Point(6, 135)
        Me.ChkProximiteDiscotheque.Name = "ChkProximiteDiscotheque"
        Me.ChkProximiteDiscotheque.Size = New System.Drawing.Size(86, 17)
        Me.ChkProximiteDiscotheque.TabIndex = 8
        Me.ChkProximiteDiscotheque.Text = "Discotheque"
        Me.ChkProximiteDiscotheque.UseVisualStyleBackColor = True
        '
        'ChkProximitePiscine
        '
        Me.ChkProximitePiscine.AutoSize = True
        Me.ChkProximitePiscine.Location = New System.Drawing.Point(248, 27)
        Me.ChkProximitePiscine.Name = "ChkProximitePiscine"
        Me.ChkProximitePiscine.Size = New System.Drawing.Size(60, 17)
        Me.ChkProximitePiscine.TabIndex = 10
        Me.ChkProximitePiscine.Text = "Piscine"
        Me.ChkProximitePiscine.UseVisualStyleBackColor = True
        '
        'LabelRestaurant2
        '
        Me.LabelRestaurant2.AutoSize = True
        Me.LabelRestaurant2.Enabled = False
        Me.LabelRestaurant2.Location = New System.Drawing.Point(419, 53)
        Me.LabelRestaurant2.Name = "LabelRestaurant2"
        Me.LabelRestaurant2.Size = New System.Drawing.Size(21, 13)
        Me.LabelRestaurant2.TabIndex = 419
        Me.LabelRestaurant2.Text = "km"
        Me.LabelRestaurant2.Visible = False
        '
        'CboKmRestaurant
        '
        Me.CboKmRestaurant.Enabled = False
        Me.CboKmRestaurant.ListNombreAAfficher = Nothing
        Me.CboKmRestaurant.Location = New System.Drawing.Point(371, 49)
        Me.CboKmRestaurant.Name = "CboKmRestaurant"
        Me.CboKmRestaurant.SelectedNombre = 0
        Me.CboKmRestaurant.Size = New System.Drawing.Size(43, 22)
        Me.CboKmRestaurant.TabIndex = 13
        Me.CboKmRestaurant.Visible = False
        '
        'LabelRestaurant1
        '
        Me.LabelRestaurant1.AutoSize = True
        Me.LabelRestaurant1.Enabled = False
        Me.LabelRestaurant1.Location = New System.Drawing.Point(331, 55)
        Me.LabelRestaurant1.Name = "LabelRestaurant1"
        Me.LabelRestaurant1.Size = New System.Drawing.Size(34, 13)
        Me.LabelRestaurant1.TabIndex = 417
        Me.LabelRestaurant1.Text = "à - de"
        Me.LabelRestaurant1.Visible = False
        '
        'ChkProximiteRestaurant
        '
        Me.ChkProximiteRestaurant.AutoSize = True
        Me.ChkProximiteRestaurant.Location = New System.Drawing.Point(248, 54)
        Me.ChkProximiteRestaurant.Name = "ChkProximiteRestaurant"
        Me.ChkProximiteRestaurant.Size = New System.Drawing.Size(78, 17)
        Me.ChkProximiteRestaurant.TabIndex = 12
        Me.ChkProximiteRestaurant.Text = "Restaurant"
        Me.ChkProximiteRestaurant.UseVisualStyleBackColor = True
        '
        'LabelDiscotheque1
        '
        Me.LabelDiscotheque1.AutoSize = True
        Me.LabelDiscotheque1.Enabled = False
        Me.LabelDiscotheque1.Location = New System.Drawing.Point(103, 137)
        Me.LabelDiscotheque1.Name = "LabelDiscotheque1"
        Me.LabelDiscotheque1.Size = New System.Drawing.Size(34, 13)
        Me.LabelDiscotheque1.TabIndex = 14
        Me.LabelDiscotheque1.Text = "à - de"
        Me.LabelDiscotheque1.Visible = False
        '
        'LabelDiscotheque2
        '
        Me.LabelDiscotheque2.AutoSize = True
        Me.LabelDiscotheque2.Enabled = False
        Me.LabelDiscotheque2.Location = New System.Drawing.Point(191, 138)
        Me.LabelDiscotheque2.Name = "LabelDiscotheque2"
        Me.LabelDiscotheque2.Size = New System.Drawing.Size(21, 13)
        Me.LabelDiscotheque2.TabIndex = 414
        Me.LabelDiscotheque2.Text = "km"
        Me.LabelDiscotheque2.Visible = False
        '
        'CboKmDiscotheque
        '
        Me.CboKmDiscotheque.Enabled = False
        Me.CboKmDiscotheque.ListNombreAAfficher = Nothing
        Me.CboKmDiscotheque.Location = New System.Drawing.Point(142, 135)
        Me.CboKmDiscotheque.Name = "CboKmDiscotheque"
        Me.CboKmDiscotheque.SelectedNombre = 0
        Me.CboKmDiscotheque.Size = New System.Drawing.Size(43, 22)
        Me.CboKmDiscotheque.TabIndex = 9
        Me.CboKmDiscotheque.Visible = False
        '
        'LabelLoisirPiscine2
        '
        Me.LabelLoisirPiscine2.AutoSize = True
        Me.LabelLoisirPiscine2.Enabled = False
        Me.LabelLoisirPiscine2.Location = New System.Drawing.Point(419, 26)
        Me.LabelLoisirPiscine2.Name = "LabelLoisirPiscine2"
        Me.LabelLoisirPiscine2.Size = New System.Drawing.Size(21, 13)
        Me.LabelLoisirPiscine2.TabIndex = 412
        Me.LabelLoisirPiscine2.Text = "km"
        Me.LabelLoisirPiscine2.Visible = False
        '
        'CboKmPiscine
        '
        Me.CboKmPiscine.Enabled = False
        Me.CboKmPiscine.ListNombreAAfficher = Nothing
        Me.CboKmPiscine.Location = New System.Drawing.Point(371, 21)
        Me.CboKmPiscine.Name = "CboKmPiscine"
        Me.CboKmPiscine.SelectedNombre = 0
        Me.CboKmPiscine.Size = New System.Drawing.Size(43, 22)
        Me.CboKmPiscine.TabIndex = 11
        Me.CboKmPiscine.Visible = False
        '
        'LabelLoisirPiscine1
        '
        Me.LabelLoisirPiscine1.AutoSize = True
        Me.LabelLoisirPiscine1.Enabled = False
        Me.LabelLoisirPiscine1.Location = New System.Drawing.Point(331, 28)
        Me.LabelLoisirPiscine1.Name = "LabelLoisirPiscine1"
        Me.LabelLoisirPiscine1.Size = New System.Drawing.Size(34, 13)
        Me.LabelLoisirPiscine1.TabIndex = 410
        Me.LabelLoisirPiscine1.Text = "à - de"
        Me.LabelLoisirPiscine1.Visible = False
        '
        'ChkProximiteMetro
        '
        Me.ChkProximiteMetro.AutoSize = True
        Me.ChkProximiteMetro.Location = New System.Drawing.Point(6, 110)
        Me.ChkProximiteMetro.Name = "ChkProximiteMetro"
        Me.ChkProximiteMetro.Size = New System.Drawing.Size(53, 17)
        Me.ChkProximiteMetro.TabIndex = 6
        Me.ChkProximiteMetro.Text = "Métro"
        Me.ChkProximiteMetro.UseVisualStyleBackColor = True
        '
        'LabelAeroport1
        '
        Me.LabelAeroport1.AutoSize = True
        Me.LabelAeroport1.Enabled = False
        Me.LabelAeroport1.Location = New System.Drawing.Point(103, 81)
        Me.LabelAeroport1.Name = "LabelAeroport1"
        Me.LabelAeroport1.Size = New System.Drawing.Size(34, 13)
        Me.LabelAeroport1.TabIndex = 12
        Me.LabelAeroport1.Text = "à - de"
        Me.LabelAeroport1.Visible = False
        '
        'LabelAeroport2
        '
        Me.LabelAeroport2.AutoSize = True
        Me.LabelAeroport2.Enabled = False
        Me.LabelAeroport2.Location = New System.Drawing.Point(191, 81)
        Me.LabelAeroport2.Name = "LabelAeroport2"
        Me.LabelAeroport2.Size = New System.Drawing.Size(21, 13)
        Me.LabelAeroport2.TabIndex = 407
        Me.LabelAeroport2.Text = "km"
        Me.LabelAeroport2.Visible = False
        '
        'CboKmAeroport
        '
        Me.CboKmAeroport.Enabled = False
        Me.CboKmAeroport.ListNombreAAfficher = Nothing
        Me.CboKmAeroport.Location = New System.Drawing.Point(142, 79)
        Me.CboKmAeroport.Name = "CboKmAeroport"
        Me.CboKmAeroport.SelectedNombre = 0
        Me.CboKmAeroport.Size = New System.Drawing.Size(43, 22)
        Me.CboKmAeroport.TabIndex = 5
        Me.CboKmAeroport.Visible = False
        '
        'ChkProximiteAeroport
        '
        Me.ChkProximiteAeroport.AutoSize = True
        Me.ChkProximiteAeroport.Location = New System.Drawing.Point(6, 80)
        Me.ChkProximiteAeroport.Name = "ChkProximiteAeroport"
        Me.ChkProximiteAeroport.Size = New System.Drawing.Size(66, 17)
        Me.ChkProximiteAeroport.TabIndex = 4
        Me.ChkProximiteAeroport.Text = "Aéroport"
        Me.ChkProximiteAeroport.UseVisualStyleBackColor = True
        '
        'LabelGare2
        '
        Me.LabelGare2.AutoSize = True
        Me.LabelGare2.Enabled = False
        Me.LabelGare2.Location = New System.Drawing.Point(191, 55)
        Me.LabelGare2.Name = "LabelGare2"
        Me.LabelGare2.Size = New System.Drawing.Size(21, 13)
        Me.LabelGare2.TabIndex = 404
        Me.LabelGare2.Text = "km"
        Me.LabelGare2.Visible = False
        '
        'LabelMetro2
        '
        Me.LabelMetro2.AutoSize = True
        Me.LabelMetro2.Enabled = False
        Me.LabelMetro2.Location = New System.Drawing.Point(191, 109)
        Me.LabelMetro2.Name = "LabelMetro2"
        Me.LabelMetro2.Size = New System.Drawing.Size(21, 13)
        Me.LabelMetro2.TabIndex = 403
        Me.LabelMetro2.Text = "km"
        Me.LabelMetro2.Visible = False
        '
        'ChkProximiteGare
        '
        Me.ChkProximiteGare.AutoSize = True
        Me.ChkProximiteGare.Location = New System.Drawing.Point(6, 54)
        Me.ChkProximiteGare.Name = "ChkProximiteGare"
        Me.ChkProximiteGare.Size = New System.Drawing.Size(49, 17)
        Me.ChkProximiteGare.TabIndex = 2
        Me.ChkProximiteGare.Text = "Gare"
        Me.ChkProximiteGare.UseVisualStyleBackColor = True
        '
        'LabelMetro1
        '
        Me.LabelMetro1.AutoSize = True
        Me.LabelMetro1.Enabled = False
        Me.LabelMetro1.Location = New System.Drawing.Point(103, 111)
        Me.LabelMetro1.Name = "LabelMetro1"
        Me.LabelMetro1.Size = New System.Drawing.Size(34, 13)
        Me.LabelMetro1.TabIndex = 13
        Me.LabelMetro1.Text = "à - de"
        Me.LabelMetro1.Visible = False
        '
        'CboKmGare
        '
        Me.CboKmGare.Enabled = False
        Me.CboKmGare.ListNombreAAfficher = Nothing
        Me.CboKmGare.Location = New System.Drawing.Point(142, 51)
        Me.CboKmGare.Name = "CboKmGare"
        Me.CboKmGare.SelectedNombre = 0
        Me.CboKmGare.Size = New System.Drawing.Size(43, 22)
        Me.CboKmGare.TabIndex = 3
        Me.CboKmGare.Visible = False
        '
        'CboKmMetro
        '
        Me.CboKmMetro.Enabled = False
        Me.CboKmMetro.ListNombreAAfficher = Nothing
        Me.CboKmMetro.Location = New System.Drawing.Point(142, 107)
        Me.CboKmMetro.Name = "CboKmMetro"
        Me.CboKmMetro.SelectedNombre = 0
        Me.CboKmMetro.Size = New System.Drawing.Size(43, 22)
        Me.CboKmMetro.TabIndex = 7
        Me.CboKmMetro.Visible = False
        '
        'LabelGare1
        '
        Me.LabelGare1.AutoSize = True
        Me.LabelGare1.Enabled = False
        Me.LabelGare1.Location = New System.Drawing.Point(103, 55)
        Me.LabelGare1.Name = "LabelGare1"
        Me.LabelGare1.Size = New System.Drawing.Size(34, 13)
        Me.LabelGare1.TabIndex = 398
        Me.LabelGare1.Text = "à - de"
        Me.LabelGare1.Visible = False
        '
        'LabelCommerce1
        '
        Me.LabelCommerce1.AutoSize = True
        Me.LabelCommerce1.Enabled = False
        Me.LabelCommerce1.Location = New System.Drawing.Point(103, 28)
        Me.LabelCommerce1.Name = "LabelCommerce1"
        Me.LabelCommerce1.Size = New System.Drawing.Size(34, 13)
        Me.LabelCommerce1.TabIndex = 397
        Me.LabelCommerce1.Text = "à - de"
        Me.LabelCommerce1.Visible = False
        '
        'LabelCommerce2
        '
        Me.LabelCommerce2.AutoSize = True
        Me.LabelCommerce2.Enabled = False
        Me.LabelCommerce2.Location = New System.Drawing.Point(191, 27)
        Me.LabelCommerce2.Name = "LabelCommerce2"
        Me.LabelCommerce2.Size = New System.Drawing.Size(21, 13)
        Me.LabelCommerce2.TabIndex = 396
        Me.LabelCommerce2.Text = "km"
        Me.LabelCommerce2.Visible = False
        '
        'ChkProximiteCommerce
        '
        Me.ChkProximiteCommerce.AutoSize = True
        Me.ChkProximiteCommerce.Location = New System.Drawing.Point(6, 27)
        Me.ChkProximiteCommerce.Name = "ChkProximiteCommerce"
        Me.ChkProximiteCommerce.Size = New System.Drawing.Size(81, 17)
        Me.ChkProximiteCommerce.TabIndex = 0
        Me.ChkProximiteCommerce.Text = "Commerces"
        Me.ChkProximiteCommerce.UseVisualStyleBackColor = True
        '
        'CboKmCommerce
        '
        Me.CboKmCommerce.Enabled = False
        Me.CboKmCommerce.ListNombreAAfficher = Nothing
        Me.CboKmCommerce.Location = New System.Drawing.Point(142, 23)
        Me.CboKmCommerce.Name = "CboKmCommerce"
        Me.CboKmCommerce.SelectedNombre = 0
        Me.CboKmCommerce.Size = New System.Drawing.Size(43, 22)
        Me.CboKmCommerce.TabIndex = 1
        Me.CboKmCommerce.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.LabelForetParc1)
        Me.GroupBox3.Controls.Add(Me.LabelForetParc2)
        Me.GroupBox3.Controls.Add(Me.CboKmForetParc)
        Me.GroupBox3.Controls.Add(Me.ChkProximiteForetParc)
        Me.GroupBox3.Controls.Add(Me.LabelCampagne1)
        Me.GroupBox3.Controls.Add(Me.LabelCampagne2)
        Me.GroupBox3.Controls.Add(Me.CboKmCampagne)
        Me.GroupBox3.Controls.Add(Me.ChkProximiteCampagne)
        Me.GroupBox3.Controls.Add(Me.LabelMontagne1)
        Me.GroupBox3.Controls.Add(Me.LabelLac1)
        Me.GroupBox3.Controls.Add(Me.LabelRiviere1)
        Me.GroupBox3.Controls.Add(Me.LabelMontagne2)
        Me.GroupBox3.Controls.Add(Me.LabelLac2)
        Me.GroupBox3.Controls.Add(Me.LabelRiviere2)
        Me.GroupBox3.Controls.Add(Me.CboKmRiviere)
        Me.GroupBox3.Controls.Add(Me.CboKmLac)
        Me.GroupBox3.Controls.Add(Me.CboKmMontagne)
        Me.GroupBox3.Controls.Add(Me.CboKmMer)
        Me.GroupBox3.Controls.Add(Me.LabelMer2)
        Me.GroupBox3.Controls.Add(Me.LabelMer1)
        Me.GroupBox3.Controls.Add(Me.chkProximiteMontagne)
        Me.GroupBox3.Controls.Add(Me.ChkProximiteMer)
        Me.GroupBox3.Controls.Add(Me.ChkProximiteRiviere)
        Me.GroupBox3.Controls.Add(Me.ChkProximiteLac)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(225, 188)
        Me.GroupBox3.TabIndex = 260
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Localisation"
        '
        'LabelForetParc1
        '
        Me.LabelForetParc1.AutoSize = True
        Me.LabelForetParc1.Enabled = False
        Me.LabelForetParc1.Location = New System.Drawing.Point(103, 165)
        Me.LabelForetParc1.Name = "LabelForetParc1"
        Me.LabelForetParc1.Size = New System.Drawing.Size(34, 13)
        Me.LabelForetParc1.TabIndex = 11
        Me.LabelForetParc1.Text = "à - de"
        Me.LabelForetParc1.Visible = False
        '
        'LabelForetParc2
        '
        Me.LabelForetParc2.AutoSize = True
        Me.LabelForetParc2.Enabled = False
        Me.LabelForetParc2.Location = New System.Drawing.Point(192, 164)
        Me.LabelForetParc2.Name = "LabelForetParc2"
        Me.LabelForetParc2.Size = New System.Drawing.Size(21, 13)
        Me.LabelForetParc2.TabIndex = 324
        Me.LabelForetParc2.Text = "km"
        Me.LabelForetParc2.Visible = False
        '
        'CboKmForetParc
        '
        Me.CboKmForetParc.Enabled = False
        Me.CboKmForetParc.ListNombreAAfficher = Nothing
        Me.CboKmForetParc.Location = New System.Drawing.Point(143, 160)
        Me.CboKmForetParc.Name = "CboKmForetParc"
        Me.CboKmForetParc.SelectedNombre = 0
        Me.CboKmForetParc.Size = New System.Drawing.Size(43, 22)
        Me.CboKmForetParc.TabIndex = 11
        Me.CboKmForetParc.Visible = False
        '
        'ChkProximiteForetParc
        '
        Me.ChkProximiteForetParc.AutoSize = True
        Me.ChkProximiteForetParc.Location = New System.Drawing.Point(6, 161)
        Me.ChkProximiteForetParc.Name = "ChkProximiteForetParc"
        Me.ChkProximiteForetParc.Size = New System.Drawing.Size(77, 17)
        Me.ChkProximiteForetParc.TabIndex = 10
        Me.ChkProximiteForetParc.Text = "Parc/Forêt"
        Me.ChkProximiteForetParc.UseVisualStyleBackColor = True
        '
        'LabelCampagne1
        '
        Me.LabelCampagne1.AutoSize = True
        Me.LabelCampagne1.Enabled = False
        Me.LabelCampagne1.Location = New System.Drawing.Point(103, 137)
        Me.LabelCampagne1.Name = "LabelCampagne1"
        Me.LabelCampagne1.Size = New System.Drawing.Size(34, 13)
        Me.LabelCampagne1.TabIndex = 10
        Me.LabelCampagne1.Text = "à - de"
        Me.LabelCampagne1.Visible = False
        '
        'LabelCampagne2
        '
        Me.LabelCampagne2.AutoSize = True
        Me.LabelCampagne2.Enabled = False
        Me.LabelCampagne2.Location = New System.Drawing.Point(192, 136)
        Me.LabelCampagne2.Name = "LabelCampagne2"
        Me.LabelCampagne2.Size = New System.Drawing.Size(21, 13)
        Me.LabelCampagne2.TabIndex = 320
        Me.LabelCampagne2.Text = "km"
        Me.LabelCampagne2.Visible = False
        '
        'CboKmCampagne
        '
        Me.CboKmCampagne.Enabled = False
        Me.CboKmCampagne.ListNombreAAfficher = Nothing
        Me.CboKmCampagne.Location = New System.Drawing.Point(143, 132)
        Me.CboKmCampagne.Name = "CboKmCampagne"
        Me.CboKmCampagne.SelectedNombre = 0
        Me.CboKmCampagne.Size = New System.Drawing.Size(43, 22)
        Me.CboKmCampagne.TabIndex = 9
        Me.CboKmCampagne.Visible = False
        '
        'ChkProximiteCampagne
        '
        Me.ChkProximiteCampagne.AutoSize = True
        Me.ChkProximiteCampagne.Location = New System.Drawing.Point(6, 136)
        Me.ChkProximiteCampagne.Name = "ChkProximiteCampagne"
        Me.ChkProximiteCampagne.Size = New System.Drawing.Size(77, 17)
        Me.ChkProximiteCampagne.TabIndex = 8
        Me.ChkProximiteCampagne.Text = "Campagne"
        Me.ChkProximiteCampagne.UseVisualStyleBackColor = True
        '
        'LabelMontagne1
        '
        Me.LabelMontagne1.AutoSize = True
        Me.LabelMontagne1.Enabled = False
        Me.LabelMontagne1.Location = New System.Drawing.Point(103, 54)
        Me.LabelMontagne1.Name = "LabelMontagne1"
        Me.LabelMontagne1.Size = New System.Drawing.Size(34, 13)
        Me.LabelMontagne1.TabIndex = 7
        Me.LabelMontagne1.Text = "à - de"
        Me.LabelMontagne1.Visible = False
        '
        'LabelLac1
        '
        Me.LabelLac1.AutoSize = True
        Me.LabelLac1.Enabled = False
        Me.LabelLac1.Location = New System.Drawing.Point(103, 81)
        Me.LabelLac1.Name = "LabelLac1"
        Me.LabelLac1.Size = New System.Drawing.Size(34, 13)
        Me.LabelLac1.TabIndex = 8
        Me.LabelLac1.Text = "à - de"
        Me.LabelLac1.Visible = False
        '
        'LabelRiviere1
        '
        Me.LabelRiviere1.AutoSize = True
        Me.LabelRiviere1.Enabled = False
        Me.LabelRiviere1.Location = New System.Drawing.Point(103, 109)
        Me.LabelRiviere1.Name = "LabelRiviere1"
        Me.LabelRiviere1.Size = New System.Drawing.Size(34, 13)
        Me.LabelRiviere1.TabIndex = 9
        Me.LabelRiviere1.Text = "à - de"
        Me.LabelRiviere1.Visible = False
        '
        'LabelMontagne2
        '
        Me.LabelMontagne2.AutoSize = True
        Me.LabelMontagne2.Enabled = False
        Me.LabelMontagne2.Location = New System.Drawing.Point(192, 53)
        Me.LabelMontagne2.Name = "LabelMontagne2"
        Me.LabelMontagne2.Size = New System.Drawing.Size(21, 13)
        Me.LabelMontagne2.TabIndex = 310
        Me.LabelMontagne2.Text = "km"
        Me.LabelMontagne2.Visible = False
        '
        'LabelLac2
        '
        Me.LabelLac2.AutoSize = True
        Me.LabelLac2.Enabled = False
        Me.LabelLac2.Location = New System.Drawing.Point(192, 80)
        Me.LabelLac2.Name = "LabelLac2"
        Me.LabelLac2.Size = New System.Drawing.Size(21, 13)
        Me.LabelLac2.TabIndex = 309
        Me.LabelLac2.Text = "km"
        Me.LabelLac2.Visible = False
        '
        'LabelRiviere2
        '
        Me.LabelRiviere2.AutoSize = True
        Me.LabelRiviere2.Enabled = False
        Me.LabelRiviere2.Location = New System.Drawing.Point(192, 108)
        Me.LabelRiviere2.Name = "LabelRiviere2"
        Me.LabelRiviere2.Size = New System.Drawing.Size(21, 13)
        Me.LabelRiviere2.TabIndex = 308
        Me.LabelRiviere2.Text = "km"
        Me.LabelRiviere2.Visible = False
        '
        'CboKmRiviere
        '
        Me.CboKmRiviere.Enabled = False
        Me.CboKmRiviere.ListNombreAAfficher = Nothing
        Me.CboKmRiviere.Location = New System.Drawing.Point(143, 105)
        Me.CboKmRiviere.Name = "CboKmRiviere"
        Me.CboKmRiviere.SelectedNombre = 0
        Me.CboKmRiviere.Size = New System.Drawing.Size(43, 22)
        Me.CboKmRiviere.TabIndex = 7
        Me.CboKmRiviere.Visible = False
        '
        'CboKmLac
        '
        Me.CboKmLac.Enabled = False
        Me.CboKmLac.ListNombreAAfficher = Nothing
        Me.CboKmLac.Location = New System.Drawing.Point(143, 77)
        Me.CboKmLac.Name = "CboKmLac"
        Me.CboKmLac.SelectedNombre = 0
        Me.CboKmLac.Size = New System.Drawing.Size(43, 22)
        Me.CboKmLac.TabIndex = 5
        Me.CboKmLac.Visible = False
        '
        'CboKmMontagne
        '
        Me.CboKmMontagne.Enabled = False
        Me.CboKmMontagne.ListNombreAAfficher = Nothing
        Me.CboKmMontagne.Location = New System.Drawing.Point(143, 49)
        Me.CboKmMontagne.Name = "CboKmMontagne"
        Me.CboKmMontagne.SelectedNombre = 0
        Me.CboKmMontagne.Size = New System.Drawing.Size(43, 22)
        Me.CboKmMontagne.TabIndex = 3
        Me.CboKmMontagne.Visible = False
        '
        'CboKmMer
        '
        Me.CboKmMer.Enabled = False
        Me.CboKmMer.ListNombreAAfficher = Nothing
        Me.CboKmMer.Location = New System.Drawing.Point(143, 21)
        Me.CboKmMer.Name = "CboKmMer"
        Me.CboKmMer.SelectedNombre = 0
        Me.CboKmMer.Size = New System.Drawing.Size(43, 22)
        Me.CboKmMer.TabIndex = 1
        Me.CboKmMer.Visible = False
        '
        'LabelMer2
        '
        Me.LabelMer2.AutoSize = True
        Me.LabelMer2.Enabled = False
        Me.LabelMer2.Location = New System.Drawing.Point(192, 25)
        Me.LabelMer2.Name = "LabelMer2"
        Me.LabelMer2.Size = New System.Drawing.Size(21, 13)
        Me.LabelMer2.TabIndex = 303
        Me.LabelMer2.Text = "km"
        Me.LabelMer2.Visible = False
        '
        'LabelMer1
        '
        Me.LabelMer1.AutoSize = True
        Me.LabelMer1.Enabled = False
        Me.LabelMer1.Location = New System.Drawing.Point(103, 27)
        Me.LabelMer1.Name = "LabelMer1"
        Me.LabelMer1.Size = New System.Drawing.Size(34, 13)
        Me.LabelMer1.TabIndex = 302
        Me.LabelMer1.Text = "à - de"
        Me.LabelMer1.Visible = False
        '
        'chkProximiteMontagne
        '
        Me.chkProximiteMontagne.AutoSize = True
        Me.chkProximiteMontagne.Location = New System.Drawing.Point(6, 53)
        Me.chkProximiteMontagne.Name = "chkProximiteMontagne"
        Me.chkProximiteMontagne.Size = New System.Drawing.Size(74, 17)
        Me.chkProximiteMontagne.TabIndex = 2
        Me.chkProximiteMontagne.Text = "Montagne"
        Me.chkProximiteMontagne.UseVisualStyleBackColor = True
        '
        'ChkProximiteMer
        '
        Me.ChkProximiteMer.AutoSize = True
        Me.ChkProximiteMer.Location = New System.Drawing.Point(6, 26)
        Me.ChkProximiteMer.Name = "ChkProximiteMer"
        Me.ChkProximiteMer.Size = New System.Drawing.Size(44, 17)
        Me.ChkProximiteMer.TabIndex = 0
        Me.ChkProximiteMer.Text = "Mer"
        Me.ChkProximiteMer.UseVisualStyleBackColor = True
        '
        'ChkProximiteRiviere
        '
        Me.ChkProximiteRiviere.AutoSize = True
        Me.ChkProximiteRiviere.Location = New System.Drawing.Point(6, 108)
        Me.ChkProximiteRiviere.Name = "ChkProximiteRiviere"
        Me.ChkProximiteRiviere.Size = New System.Drawing.Size(59, 17)
        Me.ChkProximiteRiviere.TabIndex = 6
        Me.ChkProximiteRiviere.Text = "Rivière"
        Me.ChkProximiteRiviere.UseVisualStyleBackColor = True
        '
        'ChkProximiteLac
        '
        Me.ChkProximiteLac.AutoSize = True
        Me.ChkProximiteLac.Location = New System.Drawing.Point(6, 80)
        Me.ChkProximiteLac.Name = "ChkProximiteLac"
        Me.ChkProximiteLac.Size = New System.Drawing.Size(99, 17)
        Me.ChkProximiteLac.TabIndex = 4
        Me.ChkProximiteLac.Text = "Lac/Plan d'eau"
        Me.ChkProximiteLac.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.ChkProximitePlongee)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteTennis)
        Me.GroupBox2.Controls.Add(Me.LabelPlongee1)
        Me.GroupBox2.Controls.Add(Me.CboKmPlongee)
        Me.GroupBox2.Controls.Add(Me.LabelRando2)
        Me.GroupBox2.Controls.Add(Me.LabelTennis2)
        Me.GroupBox2.Controls.Add(Me.LabelPlongee2)
        Me.GroupBox2.Controls.Add(Me.LabelSkiFond2)
        Me.GroupBox2.Controls.Add(Me.LabelSkiPiste2)
        Me.GroupBox2.Controls.Add(Me.LabelEscalade2)
        Me.GroupBox2.Controls.Add(Me.LabelPeche2)
        Me.GroupBox2.Controls.Add(Me.LabelSportAerien2)
        Me.GroupBox2.Controls.Add(Me.LabelSportNautique2)
        Me.GroupBox2.Controls.Add(Me.LabelEquitation2)
        Me.GroupBox2.Controls.Add(Me.LabelVelo2)
        Me.GroupBox2.Controls.Add(Me.LabelBaignade2)
        Me.GroupBox2.Controls.Add(Me.CboKmBaignade)
        Me.GroupBox2.Controls.Add(Me.LabelBaignade1)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteBaignade)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteRandonnee)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteVelo)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteEquitation)
        Me.GroupBox2.Controls.Add(Me.CboKmEquitation)
        Me.GroupBox2.Controls.Add(Me.CboKmVelo)
        Me.GroupBox2.Controls.Add(Me.CboKmRandonnee)
        Me.GroupBox2.Controls.Add(Me.CboKmTennis)
        Me.GroupBox2.Controls.Add(Me.LabelVelo1)
        Me.GroupBox2.Controls.Add(Me.LabelRando1)
        Me.GroupBox2.Controls.Add(Me.LabelTennis1)
        Me.GroupBox2.Controls.Add(Me.LabelSportAerien1)
        Me.GroupBox2.Controls.Add(Me.LabelSportNautique1)
        Me.GroupBox2.Controls.Add(Me.LabelEquitation1)
        Me.GroupBox2.Controls.Add(Me.CboKmSportAerien)
        Me.GroupBox2.Controls.Add(Me.CboKmSportNautique)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteSportNautique)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteSportAerien)
        Me.GroupBox2.Controls.Add(Me.CboKmPeche)
        Me.GroupBox2.Controls.Add(Me.ChkProximitePeche)
        Me.GroupBox2.Controls.Add(Me.CboKmEscalade)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteEscalade)
        Me.GroupBox2.Controls.Add(Me.LabelEscalade1)
        Me.GroupBox2.Controls.Add(Me.LabelPeche1)
        Me.GroupBox2.Controls.Add(Me.LabelSkiFond1)
        Me.GroupBox2.Controls.Add(Me.LabelSkiPiste1)
        Me.GroupBox2.Controls.Add(Me.CboKmSkiPiste)
        Me.GroupBox2.Controls.Add(Me.CboKmSkiFond)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteSkiPiste)
        Me.GroupBox2.Controls.Add(Me.ChkProximiteSkiFond)
        Me.GroupBox2.Location = New System.Drawing.Point(235, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(560, 188)
        Me.GroupBox2.TabIndex = 259
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Activités"
        '
        'ChkProximitePlongee
        '
        Me.ChkProximitePlongee.AutoSize = True
        Me.ChkProximitePlongee.Location = New System.Drawing.Point(20, 164)
        Me.ChkProximitePlongee.Name = "ChkProximitePlongee"
        Me.ChkProximitePlongee.Size = New System.Drawing.Size(65, 17)
        Me.ChkProximitePlongee.TabIndex = 10
        Me.ChkProximitePlongee.Text = "Plongée"
        Me.ChkProximitePlongee.UseVisualStyleBackColor = True
        '
        'ChkProximiteTennis
        '
        Me.ChkProximiteTennis.AutoSize = True
        Me.ChkProximiteTennis.Location = New System.Drawing.Point(20, 109)
        Me.ChkProximiteTennis.Name = "ChkProximiteTennis"
        Me.ChkProximiteTennis.Size = New System.Drawing.Size(58, 17)
        Me.ChkProximiteTennis.TabIndex = 6
        Me.ChkProximiteTennis.Text = "Tennis"
        Me.ChkProximiteTennis.UseVisualStyleBackColor = True
        '
        'LabelPlongee1
        '
        Me.LabelPlongee1.AutoSize = True
        Me.LabelPlongee1.Enabled = False
        Me.LabelPlongee1.Location = New System.Drawing.Point(103, 165)
        Me.LabelPlongee1.Name = "LabelPlongee1"
        Me.LabelPlongee1.Size = New System.Drawing.Size(34, 13)
        Me.LabelPlongee1.TabIndex = 335
        Me.LabelPlongee1.Text = "à - de"
        Me.LabelPlongee1.Visible = False
        '
        'CboKmPlongee
        '
        Me.CboKmPlongee.Enabled = False
        Me.CboKmPlongee.ListNombreAAfficher = Nothing
        Me.CboKmPlongee.Location = New System.Drawing.Point(141, 160)
        Me.CboKmPlongee.Name = "CboKmPlongee"
        Me.CboKmPlongee.SelectedNombre = 0
        Me.CboKmPlongee.Size = New System.Drawing.Size(43, 22)
        Me.CboKmPlongee.TabIndex = 11
        Me.CboKmPlongee.Visible = False
        '
        'LabelRando2
        '
        Me.LabelRando2.AutoSize = True
        Me.LabelRando2.Enabled = False
        Me.LabelRando2.Location = New System.Drawing.Point(190, 81)
        Me.LabelRando2.Name = "LabelRando2"
        Me.LabelRando2.Size = New System.Drawing.Size(21, 13)
        Me.LabelRando2.TabIndex = 333
        Me.LabelRando2.Text = "km"
        Me.LabelRando2.Visible = False
        '
        'LabelTennis2
        '
        Me.LabelTennis2.AutoSize = True
        Me.LabelTennis2.Enabled = False
        Me.LabelTennis2.Location = New System.Drawing.Point(190, 109)
        Me.LabelTennis2.Name = "LabelTennis2"
        Me.LabelTennis2.Size = New System.Drawing.Size(21, 13)
        Me.LabelTennis2.TabIndex = 332
        Me.LabelTennis2.Text = "km"
        Me.LabelTennis2.Visible = False
        '
        'LabelPlongee2
        '
        Me.LabelPlongee2.AutoSize = True
        Me.LabelPlongee2.Enabled = False
        Me.LabelPlongee2.Location = New System.Drawing.Point(190, 164)
        Me.LabelPlongee2.Name = "LabelPlongee2"
        Me.LabelPlongee2.Size = New System.Drawing.Size(21, 13)
        Me.LabelPlongee2.TabIndex = 331
        Me.LabelPlongee2.Text = "km"
        Me.LabelPlongee2.Visible = False
        '
        'LabelSkiFond2
        '
        Me.LabelSkiFond2.AutoSize = True
        Me.LabelSkiFond2.Enabled = False
        Me.LabelSkiFond2.Location = New System.Drawing.Point(415, 81)
        Me.LabelSkiFond2.Name = "LabelSkiFond2"
        Me.LabelSkiFond2.Size = New System.Drawing.Size(21, 13)
        Me.LabelSkiFond2.TabIndex = 330
        Me.LabelSkiFond2.Text = "km"
        Me.LabelSkiFond2.Visible = False
        '
        'LabelSkiPiste2
        '
        Me.LabelSkiPiste2.AutoSize = True
        Me.LabelSkiPiste2.Enabled = False
        Me.LabelSkiPiste2.Location = New System.Drawing.Point(415, 109)
        Me.LabelSkiPiste2.Name = "LabelSkiPiste2"
        Me.LabelSkiPiste2.Size = New System.Drawing.Size(21, 13)
        Me.LabelSkiPiste2.TabIndex = 329
        Me.LabelSkiPiste2.Text = "km"
        Me.LabelSkiPiste2.Visible = False
        '
        'LabelEscalade2
        '
        Me.LabelEscalade2.AutoSize = True
        Me.LabelEscalade2.Enabled = False
        Me.LabelEscalade2.Location = New System.Drawing.Point(415, 137)
        Me.LabelEscalade2.Name = "LabelEscalade2"
        Me.LabelEscalade2.Size = New System.Drawing.Size(21, 13)
        Me.LabelEscalade2.TabIndex = 328
        Me.LabelEscalade2.Text = "km"
        Me.LabelEscalade2.Visible = False
        '
        'LabelPeche2
        '
        Me.LabelPeche2.AutoSize = True
        Me.LabelPeche2.Enabled = False
        Me.LabelPeche2.Location = New System.Drawing.Point(415, 164)
        Me.LabelPeche2.Name = "LabelPeche2"
        Me.LabelPeche2.Size = New System.Drawing.Size(21, 13)
        Me.LabelPeche2.TabIndex = 327
        Me.LabelPeche2.Text = "km"
        Me.LabelPeche2.Visible = False
        '
        'LabelSportAerien2
        '
        Me.LabelSportAerien2.AutoSize = True
        Me.LabelSportAerien2.Enabled = False
        Me.LabelSportAerien2.Location = New System.Drawing.Point(415, 24)
        Me.LabelSportAerien2.Name = "LabelSportAerien2"
        Me.LabelSportAerien2.Size = New System.Drawing.Size(21, 13)
        Me.LabelSportAerien2.TabIndex = 326
        Me.LabelSportAerien2.Text = "km"
        Me.LabelSportAerien2.Visible = False
        '
        'LabelSportNautique2
        '
        Me.LabelSportNautique2.AutoSize = True
        Me.LabelSportNautique2.Enabled = False
        Me.LabelSportNautique2.Location = New System.Drawing.Point(415, 54)
        Me.LabelSportNautique2.Name = "LabelSportNautique2"
        Me.LabelSportNautique2.Size = New System.Drawing.Size(21, 13)
        Me.LabelSportNautique2.TabIndex = 325
        Me.LabelSportNautique2.Text = "km"
        Me.LabelSportNautique2.Visible = False
        '
        'LabelEquitation2
        '
        Me.LabelEquitation2.AutoSize = True
        Me.LabelEquitation2.Enabled = False
        Me.LabelEquitation2.Location = New System.Drawing.Point(190, 24)
        Me.LabelEquitation2.Name = "LabelEquitation2"
        Me.LabelEquitation2.Size = New System.Drawing.Size(21, 13)
        Me.LabelEquitation2.TabIndex = 324
        Me.LabelEquitation2.Text = "km"
        Me.LabelEquitation2.Visible = False
        '
        'LabelVelo2
        '
        Me.LabelVelo2.AutoSize = True
        Me.LabelVelo2.Enabled = False
        Me.LabelVelo2.Location = New System.Drawing.Point(190, 54)
        Me.LabelVelo2.Name = "LabelVelo2"
        Me.LabelVelo2.Size = New System.Drawing.Size(21, 13)
        Me.LabelVelo2.TabIndex = 323
        Me.LabelVelo2.Text = "km"
        Me.LabelVelo2.Visible = False
        '
        'LabelBaignade2
        '
        Me.LabelBaignade2.AutoSize = True
        Me.LabelBaignade2.Enabled = False
        Me.LabelBaignade2.Location = New System.Drawing.Point(190, 137)
        Me.LabelBaignade2.Name = "LabelBaignade2"
        Me.LabelBaignade2.Size = New System.Drawing.Size(21, 13)
        Me.LabelBaignade2.TabIndex = 322
        Me.LabelBaignade2.Text = "km"
        Me.LabelBaignade2.Visible = False
        '
        'CboKmBaignade
        '
        Me.CboKmBaignade.Enabled = False
        Me.CboKmBaignade.ListNombreAAfficher = Nothing
        Me.CboKmBaignade.Location = New System.Drawing.Point(141, 133)
        Me.CboKmBaignade.Name = "CboKmBaignade"
        Me.CboKmBaignade.SelectedNombre = 0
        Me.CboKmBaignade.Size = New System.Drawing.Size(43, 22)
        Me.CboKmBaignade.TabIndex = 9
        Me.CboKmBaignade.Visible = False
        '
        'LabelBaignade1
        '
        Me.LabelBaignade1.AutoSize = True
        Me.LabelBaignade1.Enabled = False
        Me.LabelBaignade1.Location = New System.Drawing.Point(103, 138)
        Me.LabelBaignade1.Name = "LabelBaignade1"
        Me.LabelBaignade1.Size = New System.Drawing.Size(34, 13)
        Me.LabelBaignade1.TabIndex = 320
        Me.LabelBaignade1.Text = "à - de"
        Me.LabelBaignade1.Visible = False
        '
        'ChkProximiteBaignade
        '
        Me.ChkProximiteBaignade.AutoSize = True
        Me.ChkProximiteBaignade.Location = New System.Drawing.Point(20, 137)
        Me.ChkProximiteBaignade.Name = "ChkProximiteBaignade"
        Me.ChkProximiteBaignade.Size = New System.Drawing.Size(71, 17)
        Me.ChkProximiteBaignade.TabIndex = 8
        Me.ChkProximiteBaignade.Text = "Baignade"
        Me.ChkProximiteBaignade.UseVisualStyleBackColor = True
        '
        'ChkProximiteRandonnee
        '
        Me.ChkProximiteRandonnee.AutoSize = True
        Me.ChkProximiteRandonnee.Location = New System.Drawing.Point(20, 81)
        Me.ChkProximiteRandonnee.Name = "ChkProximiteRandonnee"
        Me.ChkProximiteRandonnee.Size = New System.Drawing.Size(82, 17)
        Me.ChkProximiteRandonnee.TabIndex = 4
        Me.ChkProximiteRandonnee.Text = "Randonnée"
        Me.ChkProximiteRandonnee.UseVisualStyleBackColor = True
        '
        'ChkProximiteVelo
        '
        Me.ChkProximiteVelo.AutoSize = True
        Me.ChkProximiteVelo.Location = New System.Drawing.Point(20, 53)
        Me.ChkProximiteVelo.Name = "ChkProximiteVelo"
        Me.ChkProximiteVelo.Size = New System.Drawing.Size(47, 17)
        Me.ChkProximiteVelo.TabIndex = 2
        Me.ChkProximiteVelo.Text = "Vélo"
        Me.ChkProximiteVelo.UseVisualStyleBackColor = True
        '
        'ChkProximiteEquitation
        '
        Me.ChkProximiteEquitation.AutoSize = True
        Me.ChkProximiteEquitation.Location = New System.Drawing.Point(20, 25)
        Me.ChkProximiteEquitation.Name = "ChkProximiteEquitation"
        Me.ChkProximiteEquitation.Size = New System.Drawing.Size(73, 17)
        Me.ChkProximiteEquitation.TabIndex = 0
        Me.ChkProximiteEquitation.Text = "Equitation"
        Me.ChkProximiteEquitation.UseVisualStyleBackColor = True
        '
        'CboKmEquitation
        '
        Me.CboKmEquitation.Enabled = False
        Me.CboKmEquitation.ListNombreAAfficher = Nothing
        Me.CboKmEquitation.Location = New System.Drawing.Point(141, 21)
        Me.CboKmEquitation.Name = "CboKmEquitation"
        Me.CboKmEquitation.SelectedNombre = 0
        Me.CboKmEquitation.Size = New System.Drawing.Size(43, 22)
        Me.CboKmEquitation.TabIndex = 1
        Me.CboKmEquitation.Visible = False
        '
        'CboKmVelo
        '
        Me.CboKmVelo.Enabled = False
        Me.CboKmVelo.ListNombreAAfficher = Nothing
        Me.CboKmVelo.Location = New System.Drawing.Point(141, 49)
        Me.CboKmVelo.Name = "CboKmVelo"
        Me.CboKmVelo.SelectedNombre = 0
        Me.CboKmVelo.Size = New System.Drawing.Size(43, 22)
        Me.CboKmVelo.TabIndex = 3
        Me.CboKmVelo.Visible = False
        '
        'CboKmRandonnee
        '
        Me.CboKmRandonnee.Enabled = False
        Me.CboKmRandonnee.ListNombreAAfficher = Nothing
        Me.CboKmRandonnee.Location = New System.Drawing.Point(141, 77)
        Me.CboKmRandonnee.Name = "CboKmRandonnee"
        Me.CboKmRandonnee.SelectedNombre = 0
        Me.CboKmRandonnee.Size = New System.Drawing.Size(43, 22)
        Me.CboKmRandonnee.TabIndex = 5
        Me.CboKmRandonnee.Visible = False
        '
        'CboKmTennis
        '
        Me.CboKmTennis.Enabled = False
        Me.CboKmTennis.ListNombreAAfficher = Nothing
        Me.CboKmTennis.Location = New System.Drawing.Point(141, 105)
        Me.CboKmTennis.Name = "CboKmTennis"
        Me.CboKmTennis.SelectedNombre = 0
        Me.CboKmTennis.Size = New System.Drawing.Size(43, 22)
        Me.CboKmTennis.TabIndex = 7
        Me.CboKmTennis.Visible = False
        '
        'LabelVelo1
        '
        Me.LabelVelo1.AutoSize = True
        Me.LabelVelo1.Enabled = False
        Me.LabelVelo1.Location = New System.Drawing.Point(103, 55)
        Me.LabelVelo1.Name = "LabelVelo1"
        Me.LabelVelo1.Size = New System.Drawing.Size(34, 13)
        Me.LabelVelo1.TabIndex = 311
        Me.LabelVelo1.Text = "à - de"
        Me.LabelVelo1.Visible = False
        '
        'LabelRando1
        '
        Me.LabelRando1.AutoSize = True
        Me.LabelRando1.Enabled = False
        Me.LabelRando1.Location = New System.Drawing.Point(103, 82)
        Me.LabelRando1.Name = "LabelRando1"
        Me.LabelRando1.Size = New System.Drawing.Size(34, 13)
        Me.LabelRando1.TabIndex = 310
        Me.LabelRando1.Text = "à - de"
        Me.LabelRando1.Visible = False
        '
        'LabelTennis1
        '
        Me.LabelTennis1.AutoSize = True
        Me.LabelTennis1.Location = New System.Drawing.Point(103, 110)
        Me.LabelTennis1.Name = "LabelTennis1"
        Me.LabelTennis1.Size = New System.Drawing.Size(34, 13)
        Me.LabelTennis1.TabIndex = 309
        Me.LabelTennis1.Text = "à - de"
        Me.LabelTennis1.Visible = False
        '
        'LabelSportAerien1
        '
        Me.LabelSportAerien1.AutoSize = True
        Me.LabelSportAerien1.Enabled = False
        Me.LabelSportAerien1.Location = New System.Drawing.Point(327, 27)
        Me.LabelSportAerien1.Name = "LabelSportAerien1"
        Me.LabelSportAerien1.Size = New System.Drawing.Size(34, 13)
        Me.LabelSportAerien1.TabIndex = 308
        Me.LabelSportAerien1.Text = "à - de"
        Me.LabelSportAerien1.Visible = False
        '
        'LabelSportNautique1
        '
        Me.LabelSportNautique1.AutoSize = True
        Me.LabelSportNautique1.Enabled = False
        Me.LabelSportNautique1.Location = New System.Drawing.Point(327, 55)
        Me.LabelSportNautique1.Name = "LabelSportNautique1"
        Me.LabelSportNautique1.Size = New System.Drawing.Size(34, 13)
        Me.LabelSportNautique1.TabIndex = 307
        Me.LabelSportNautique1.Text = "à - de"
        Me.LabelSportNautique1.Visible = False
        '
        'LabelEquitation1
        '
        Me.LabelEquitation1.AutoSize = True
        Me.LabelEquitation1.Enabled = False
        Me.LabelEquitation1.Location = New System.Drawing.Point(103, 25)
        Me.LabelEquitation1.Name = "LabelEquitation1"
        Me.LabelEquitation1.Size = New System.Drawing.Size(34, 13)
        Me.LabelEquitation1.TabIndex = 306
        Me.LabelEquitation1.Text = "à - de"
        Me.LabelEquitation1.Visible = False
        '
        'CboKmSportAerien
        '
        Me.CboKmSportAerien.Enabled = False
        Me.CboKmSportAerien.ListNombreAAfficher = Nothing
        Me.CboKmSportAerien.Location = New System.Drawing.Point(366, 20)
        Me.CboKmSportAerien.Name = "CboKmSportAerien"
        Me.CboKmSportAerien.SelectedNombre = 0
        Me.CboKmSportAerien.Size = New System.Drawing.Size(43, 22)
        Me.CboKmSportAerien.TabIndex = 13
        Me.CboKmSportAerien.Visible = False
        '
        'CboKmSportNautique
        '
        Me.CboKmSportNautique.Enabled = False
        Me.CboKmSportNautique.ListNombreAAfficher = Nothing
        Me.CboKmSportNautique.Location = New System.Drawing.Point(366, 48)
        Me.CboKmSportNautique.Name = "CboKmSportNautique"
        Me.CboKmSportNautique.SelectedNombre = 0
        Me.CboKmSportNautique.Size = New System.Drawing.Size(43, 22)
        Me.CboKmSportNautique.TabIndex = 15
        Me.CboKmSportNautique.Visible = False
        '
        'ChkProximiteSportNautique
        '
        Me.ChkProximiteSportNautique.AutoSize = True
        Me.ChkProximiteSportNautique.Location = New System.Drawing.Point(231, 54)
        Me.ChkProximiteSportNautique.Name = "ChkProximiteSportNautique"
        Me.ChkProximiteSportNautique.Size = New System.Drawing.Size(97, 17)
        Me.ChkProximiteSportNautique.TabIndex = 14
        Me.ChkProximiteSportNautique.Text = "Sport Nautique"
        Me.ChkProximiteSportNautique.UseVisualStyleBackColor = True
        '
        'ChkProximiteSportAerien
        '
        Me.ChkProximiteSportAerien.AutoSize = True
        Me.ChkProximiteSportAerien.Location = New System.Drawing.Point(231, 26)
        Me.ChkProximiteSportAerien.Name = "ChkProximiteSportAerien"
        Me.ChkProximiteSportAerien.Size = New System.Drawing.Size(84, 17)
        Me.ChkProximiteSportAerien.TabIndex = 12
        Me.ChkProximiteSportAerien.Text = "Sport Aérien"
        Me.ChkProximiteSportAerien.UseVisualStyleBackColor = True
        '
        'CboKmPeche
        '
        Me.CboKmPeche.Enabled = False
        Me.CboKmPeche.ListNombreAAfficher = Nothing
        Me.CboKmPeche.Location = New System.Drawing.Point(366, 159)
        Me.CboKmPeche.Name = "CboKmPeche"
        Me.CboKmPeche.SelectedNombre = 0
        Me.CboKmPeche.Size = New System.Drawing.Size(43, 22)
        Me.CboKmPeche.TabIndex = 23
        Me.CboKmPeche.Visible = False
        '
        'ChkProximitePeche
        '
        Me.ChkProximitePeche.AutoSize = True
        Me.ChkProximitePeche.Location = New System.Drawing.Point(231, 162)
        Me.ChkProximitePeche.Name = "ChkProximitePeche"
        Me.ChkProximitePeche.Size = New System.Drawing.Size(57, 17)
        Me.ChkProximitePeche.TabIndex = 22
        Me.ChkProximitePeche.Text = "Pêche"
        Me.ChkProximitePeche.UseVisualStyleBackColor = True
        '
        'CboKmEscalade
        '
        Me.CboKmEscalade.Enabled = False
        Me.CboKmEscalade.ListNombreAAfficher = Nothing
        Me.CboKmEscalade.Location = New System.Drawing.Point(366, 131)
        Me.CboKmEscalade.Name = "CboKmEscalade"
        Me.CboKmEscalade.SelectedNombre = 0
        Me.CboKmEscalade.Size = New System.Drawing.Size(43, 22)
        Me.CboKmEscalade.TabIndex = 21
        Me.CboKmEscalade.Visible = False
        '
        'ChkProximiteEscalade
        '
        Me.ChkProximiteEscalade.AutoSize = True
        Me.ChkProximiteEscalade.Location = New System.Drawing.Point(231, 136)
        Me.ChkProximiteEscalade.Name = "ChkProximiteEscalade"
        Me.ChkProximiteEscalade.Size = New System.Drawing.Size(70, 17)
        Me.ChkProximiteEscalade.TabIndex = 20
        Me.ChkProximiteEscalade.Text = "Escalade"
        Me.ChkProximiteEscalade.UseVisualStyleBackColor = True
        '
        'LabelEscalade1
        '
        Me.LabelEscalade1.AutoSize = True
        Me.LabelEscalade1.Enabled = False
        Me.LabelEscalade1.Location = New System.Drawing.Point(327, 138)
        Me.LabelEscalade1.Name = "LabelEscalade1"
        Me.LabelEscalade1.Size = New System.Drawing.Size(34, 13)
        Me.LabelEscalade1.TabIndex = 297
        Me.LabelEscalade1.Text = "à - de"
        Me.LabelEscalade1.Visible = False
        '
        'LabelPeche1
        '
        Me.LabelPeche1.AutoSize = True
        Me.LabelPeche1.Enabled = False
        Me.LabelPeche1.Location = New System.Drawing.Point(327, 164)
        Me.LabelPeche1.Name = "LabelPeche1"
        Me.LabelPeche1.Size = New System.Drawing.Size(34, 13)
        Me.LabelPeche1.TabIndex = 296
        Me.LabelPeche1.Text = "à - de"
        Me.LabelPeche1.Visible = False
        '
        'LabelSkiFond1
        '
        Me.LabelSkiFond1.AutoSize = True
        Me.LabelSkiFond1.Enabled = False
        Me.LabelSkiFond1.Location = New System.Drawing.Point(327, 82)
        Me.LabelSkiFond1.Name = "LabelSkiFond1"
        Me.LabelSkiFond1.Size = New System.Drawing.Size(34, 13)
        Me.LabelSkiFond1.TabIndex = 295
        Me.LabelSkiFond1.Text = "à - de"
        Me.LabelSkiFond1.Visible = False
        '
        'LabelSkiPiste1
        '
        Me.LabelSkiPiste1.AutoSize = True
        Me.LabelSkiPiste1.Enabled = False
        Me.LabelSkiPiste1.Location = New System.Drawing.Point(327, 110)
        Me.LabelSkiPiste1.Name = "LabelSkiPiste1"
        Me.LabelSkiPiste1.Size = New System.Drawing.Size(34, 13)
        Me.LabelSkiPiste1.TabIndex = 294
        Me.LabelSkiPiste1.Text = "à - de"
        Me.LabelSkiPiste1.Visible = False
        '
        'CboKmSkiPiste
        '
        Me.CboKmSkiPiste.Enabled = False
        Me.CboKmSkiPiste.ListNombreAAfficher = Nothing
        Me.CboKmSkiPiste.Location = New System.Drawing.Point(366, 104)
        Me.CboKmSkiPiste.Name = "CboKmSkiPiste"
        Me.CboKmSkiPiste.SelectedNombre = 0
        Me.CboKmSkiPiste.Size = New System.Drawing.Size(43, 22)
        Me.CboKmSkiPiste.TabIndex = 19
        Me.CboKmSkiPiste.Visible = False
        '
        'CboKmSkiFond
        '
        Me.CboKmSkiFond.Enabled = False
        Me.CboKmSkiFond.ListNombreAAfficher = Nothing
        Me.CboKmSkiFond.Location = New System.Drawing.Point(366, 76)
        Me.CboKmSkiFond.Name = "CboKmSkiFond"
        Me.CboKmSkiFond.SelectedNombre = 0
        Me.CboKmSkiFond.Size = New System.Drawing.Size(43, 22)
        Me.CboKmSkiFond.TabIndex = 17
        Me.CboKmSkiFond.Visible = False
        '
        'ChkProximiteSkiPiste
        '
        Me.ChkProximiteSkiPiste.AutoSize = True
        Me.ChkProximiteSkiPiste.Location = New System.Drawing.Point(231, 110)
        Me.ChkProximiteSkiPiste.Name = "ChkProximiteSkiPiste"
        Me.ChkProximiteSkiPiste.Size = New System.Drawing.Size(81, 17)
        Me.ChkProximiteSkiPiste.TabIndex = 18
        Me.ChkProximiteSkiPiste.Text = "Ski de piste"
        Me.ChkProximiteSkiPiste.UseVisualStyleBackColor = True
        '
        'ChkProximiteSkiFond
        '
        Me.ChkProximiteSkiFond.AutoSize = True
        Me.ChkProximiteSkiFond.Location = New System.Drawing.Point(231, 81)
        Me.ChkProximiteSkiFond.Name = "ChkProximiteSkiFond"
        Me.ChkProximiteSkiFond.Size = New System.Drawing.Size(80, 17)
        Me.ChkProximiteSkiFond.TabIndex = 16
        Me.ChkProximiteSkiFond.Text = "Ski de fond"
        Me.ChkProximiteSkiFond.UseVisualStyleBackColor = True
        '
        'CtrlBienImmoTab3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlBienImmoTab3"
        Me.Size = New System.Drawing.Size(850, 410)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ChkProximitePlongee As CheckBox
    Friend WithEvents ChkProximiteTennis As CheckBox
    Friend WithEvents LabelPlongee1 As Label
    Friend WithEvents CboKmPlongee As CboSimpleInteger
    Friend WithEvents LabelRando2 As Label
    Friend WithEvents LabelTennis2 As Label
    Friend WithEvents LabelPlongee2 As Label
    Friend WithEvents LabelSkiFond2 As Label
    Friend WithEvents LabelSkiPiste2 As Label
    Friend WithEvents LabelEscalade2 As Label
    Friend WithEvents LabelPeche2 As Label
    Friend WithEvents LabelSportAerien2 As Label
    Friend WithEvents LabelSportNautique2 As Label
    Friend WithEvents LabelEquitation2 As Label
    Friend WithEvents LabelVelo2 As Label
    Friend WithEvents LabelBaignade2 As Label
    Friend WithEvents CboKmBaignade As CboSimpleInteger
    Friend WithEvents LabelBaignade1 As Label
    Friend WithEvents ChkProximiteBaignade As CheckBox
    Friend WithEvents ChkProximiteRandonnee As CheckBox
    Friend WithEvents ChkProximiteVelo As CheckBox
    Friend WithEvents ChkProximiteEquitation As CheckBox
    Friend WithEvents CboKmEquitation As CboSimpleInteger
    Friend WithEvents CboKmVelo As CboSimpleInteger
    Friend WithEvents CboKmRandonnee As CboSimpleInteger
    Friend WithEvents CboKmTennis As CboSimpleInteger
    Friend WithEvents LabelVelo1 As Label
    Friend WithEvents LabelRando1 As Label
    Friend WithEvents LabelTennis1 As Label
    Friend WithEvents LabelSportAerien1 As Label
    Friend WithEvents LabelSportNautique1 As Label
    Friend WithEvents LabelEquitation1 As Label
    Friend WithEvents CboKmSportAerien As CboSimpleInteger
    Friend WithEvents CboKmSportNautique As CboSimpleInteger
    Friend WithEvents ChkProximiteSportNautique As CheckBox
    Friend WithEvents ChkProximiteSportAerien As CheckBox
    Friend WithEvents CboKmPeche As CboSimpleInteger
    Friend WithEvents ChkProximitePeche As CheckBox
    Friend WithEvents CboKmEscalade As CboSimpleInteger
    Friend WithEvents ChkProximiteEscalade As CheckBox
    Friend WithEvents LabelEscalade1 As Label
    Friend WithEvents LabelPeche1 As Label
    Friend WithEvents LabelSkiFond1 As Label
    Friend WithEvents LabelSkiPiste1 As Label
    Friend WithEvents CboKmSkiPiste As CboSimpleInteger
    Friend WithEvents CboKmSkiFond As CboSimpleInteger
    Friend WithEvents ChkProximiteSkiPiste As CheckBox
    Friend WithEvents ChkProximiteSkiFond As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LabelMontagne1 As Label
    Friend WithEvents LabelLac1 As Label
    Friend WithEvents LabelRiviere1 As Label
    Friend WithEvents LabelMontagne2 As Label
    Friend WithEvents LabelLac2 As Label
    Friend WithEvents LabelRiviere2 As Label
    Friend WithEvents CboKmRiviere As CboSimpleInteger
    Friend WithEvents CboKmLac As CboSimpleInteger
    Friend WithEvents CboKmMontagne As CboSimpleInteger
    Friend WithEvents CboKmMer As CboSimpleInteger
    Friend WithEvents LabelMer2 As Label
    Friend WithEvents LabelMer1 As Label
    Friend WithEvents chkProximiteMontagne As CheckBox
    Friend WithEvents ChkProximiteMer As CheckBox
    Friend WithEvents ChkProximiteRiviere As CheckBox
    Friend WithEvents ChkProximiteLac As CheckBox
    Friend WithEvents LabelCampagne1 As Label
    Friend WithEvents LabelCampagne2 As Label
    Friend WithEvents CboKmCampagne As CboSimpleInteger
    Friend WithEvents ChkProximiteCampagne As CheckBox
    Friend WithEvents LabelForetParc1 As Label
    Friend WithEvents LabelForetParc2 As Label
    Friend WithEvents CboKmForetParc As CboSimpleInteger
    Friend WithEvents ChkProximiteForetParc As CheckBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents LabelThalasso1 As Label
    Friend WithEvents LabelThalasso2 As Label
    Friend WithEvents CboKmThalasso As CboSimpleInteger
    Friend WithEvents ChkProximiteThalasso As CheckBox
    Friend WithEvents LabelCasino2 As Label
    Friend WithEvents CboKmCasino As CboSimpleInteger
    Friend WithEvents LabelCasino1 As Label
    Friend WithEvents ChkProximiteCasino As CheckBox
    Friend WithEvents ChkProximiteDiscotheque As CheckBox
    Friend WithEvents ChkProximitePiscine As CheckBox
    Friend WithEvents LabelRestaurant2 As Label
    Friend WithEvents CboKmRestaurant As CboSimpleInteger
    Friend WithEvents LabelRestaurant1 As Label
    Friend WithEvents ChkProximiteRestaurant As CheckBox
    Friend WithEvents LabelDiscotheque1 As Label
    Friend WithEvents LabelDiscotheque2 As Label
    Friend WithEvents CboKmDiscotheque As CboSimpleInteger
    Friend WithEvents LabelLoisirPiscine2 As Label
    Friend WithEvents CboKmPiscine As CboSimpleInteger
    Friend WithEvents LabelLoisirPiscine1 As Label
    Friend WithEvents ChkProximiteMetro As CheckBox
    Friend WithEvents LabelAeroport1 As Label
    Friend WithEvents LabelAeroport2 As Label
    Friend WithEvents CboKmAeroport As CboSimpleInteger
    Friend WithEvents ChkProximiteAeroport As CheckBox
    Friend WithEvents LabelGare2 As Label
    Friend WithEvents LabelMetro2 As Label
    Friend WithEvents ChkProximiteGare As CheckBox
    Friend WithEvents LabelMetro1 As Label
    Friend WithEvents CboKmGare As CboSimpleInteger
    Friend WithEvents CboKmMetro As CboSimpleInteger
    Friend WithEvents LabelGare1 As Label
    Friend WithEvents LabelCommerce1 As Label
    Friend WithEvents LabelCommerce2 As Label
    Friend WithEvents ChkProximiteCommerce As CheckBox
    Friend WithEvents CboKmCommerce As CboSimpleInteger
    Friend WithEvents txtComplementProximitr As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents TxtEvtConnus As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents LabelFerme2 As Label
    Friend WithEvents CboKmFerme As CboSimpleInteger
    Friend WithEvents LabelFerme1 As Label
    Friend WithEvents ChkProximiteFerme As CheckBox
End Class
