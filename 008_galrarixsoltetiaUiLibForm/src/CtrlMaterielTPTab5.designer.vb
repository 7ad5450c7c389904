<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTPTab5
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtVoltage = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtEffet = New System.Windows.Forms.TextBox()
        Me.txtVitesseRotation = New System.Windows.Forms.TextBox()
        Me.TxtCapLevage2 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtReservoir = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtFrequenceVibration = New System.Windows.Forms.TextBox()
        Me.txtPuissance = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtAlimentation = New System.Windows.Forms.TextBox()
        Me.txtChargeMaxi = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPuissanceRequise = New System.Windows.Forms.TextBox()
        Me.txtForceArrachement = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtPuissanceFournie = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPorteeAPlat = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtCapLevage1 = New System.Windows.Forms.TextBox()
        Me.txtPression = New System.Windows.Forms.TextBox()
        Me.txtClassementFeu = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtBatterie = New System.Windows.Forms.TextBox()
        Me.txtPortee = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTemperature = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtForceFrappe = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtAmplification = New System.Windows.Forms.TextBox()
        Me.txtForceCentrifuge = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtConso = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtChargeUtile = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCarburant = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDebit = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCadence = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtEffortRelevage = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtAmperage = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtAutonomie = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtVitesseMax = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtRegimeMoteur = New System.Windows.Forms.TextBox()
        Me.txtMoteur = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtMarqueMoteur = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtCylindree = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtNbVitesse = New System.Windows.Forms.TextBox()
        Me.txtCouple = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtRendement = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBoiteVitesse = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtPuissanceMoteur = New System.Windows.Forms.TextBox()
        Me.txt0a100kmh = New System.Windows.Forms.TextBox()
        Me.txt1000mDA = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTurbo = New System.Windows.Forms.TextBox()
        Me.txtBruit = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtRoueMotrice = New System.Windows.Forms.TextBox()
        Me.TxtRoueDirectrices = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtPneuAvant = New System.Windows.Forms.TextBox()
        Me.txtPneuArriere = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtPalamares = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtVoltage)
        Me.GroupBox4.Controls.Add(Me.Label37)
        Me.GroupBox4.Controls.Add(Me.txtEffet)
        Me.GroupBox4.Controls.Add(Me.txtVitesseRotation)
        Me.GroupBox4.Controls.Add(Me.TxtCapLevage2)
        Me.GroupBox4.Controls.Add(Me.Label36)
        Me.GroupBox4.Controls.Add(Me.txtReservoir)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.txtFrequenceVibration)
        Me.GroupBox4.Controls.Add(Me.txtPuissance)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.txtAlimentation)
        Me.GroupBox4.Controls.Add(Me.txtChargeMaxi)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txtPuissanceRequise)
        Me.GroupBox4.Controls.Add(Me.txtForceArrachement)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.txtPuissanceFournie)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtPorteeAPlat)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.TxtCapLevage1)
        Me.GroupBox4.Controls.Add(Me.txtPression)
        Me.GroupBox4.Controls.Add(Me.txtClassementFeu)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.txtBatterie)
        Me.GroupBox4.Controls.Add(Me.txtPortee)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtTemperature)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtForceFrappe)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.txtAmplification)
        Me.GroupBox4.Controls.Add(Me.txtForceCentrifuge)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.TxtConso)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.txtChargeUtile)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtCarburant)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtDebit)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.txtCadence)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TxtEffortRelevage)
        Me.GroupBox4.Controls.Add(Me.Label48)
        Me.GroupBox4.Controls.Add(Me.Label41)
        Me.GroupBox4.Controls.Add(Me.txtAmperage)
        Me.GroupBox4.Controls.Add(Me.Label67)
        Me.GroupBox4.Controls.Add(Me.txtAutonomie)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(891, 283)
        Me.GroupBox4.TabIndex = 1113
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Energie / Puissance / Capacité"
        '
        'txtVoltage
        '
        Me.txtVoltage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVoltage.Location = New System.Drawing.Point(700, 256)
        Me.txtVoltage.MaxLength = 50
        Me.txtVoltage.Name = "txtVoltage"
        Me.txtVoltage.Size = New System.Drawing.Size(180, 20)
        Me.txtVoltage.TabIndex = 29
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(651, 259)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(43, 13)
        Me.Label37.TabIndex = 977
        Me.Label37.Text = "Voltage"
        '
        'txtEffet
        '
        Me.txtEffet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEffet.Location = New System.Drawing.Point(411, 127)
        Me.txtEffet.MaxLength = 50
        Me.txtEffet.Name = "txtEffet"
        Me.txtEffet.Size = New System.Drawing.Size(180, 20)
        Me.txtEffet.TabIndex = 14
        '
        'txtVitesseRotation
        '
        Me.txtVitesseRotation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVitesseRotation.Location = New System.Drawing.Point(700, 230)
        Me.txtVitesseRotation.MaxLength = 50
        Me.txtVitesseRotation.Name = "txtVitesseRotation"
        Me.txtVitesseRotation.Size = New System.Drawing.Size(180, 20)
        Me.txtVitesseRotation.TabIndex = 28
        '
        'TxtCapLevage2
        '
        Me.TxtCapLevage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCapLevage2.Location = New System.Drawing.Point(110, 203)
        Me.TxtCapLevage2.MaxLength = 50
        Me.TxtCapLevage2.Name = "TxtCapLevage2"
        Me.TxtCapLevage2.Size = New System.Drawing.Size(180, 20)
        Me.TxtCapLevage2.TabIndex = 7
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(615, 234)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(79, 13)
        Me.Label36.TabIndex = 1111
        Me.Label36.Text = "Vitesse rotation"
        '
        'txtReservoir
        '
        Me.txtReservoir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReservoir.Location = New System.Drawing.Point(700, 177)
        Me.txtReservoir.MaxLength = 50
        Me.txtReservoir.Name = "txtReservoir"
        Me.txtReservoir.Size = New System.Drawing.Size(180, 20)
        Me.txtReservoir.TabIndex = 26
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(369, 129)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(34, 13)
        Me.Label30.TabIndex = 1219
        Me.Label30.Text = "Effets"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(642, 182)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(52, 13)
        Me.Label35.TabIndex = 691
        Me.Label35.Text = "Réservoir"
        '
        'txtFrequenceVibration
        '
        Me.txtFrequenceVibration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrequenceVibration.Location = New System.Drawing.Point(411, 256)
        Me.txtFrequenceVibration.MaxLength = 50
        Me.txtFrequenceVibration.Name = "txtFrequenceVibration"
        Me.txtFrequenceVibration.Size = New System.Drawing.Size(180, 20)
        Me.txtFrequenceVibration.TabIndex = 19
        '
        'txtPuissance
        '
        Me.txtPuissance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuissance.Location = New System.Drawing.Point(700, 100)
        Me.txtPuissance.MaxLength = 50
        Me.txtPuissance.Name = "txtPuissance"
        Me.txtPuissance.Size = New System.Drawing.Size(180, 20)
        Me.txtPuissance.TabIndex = 23
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(11, 181)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(93, 13)
        Me.Label20.TabIndex = 1116
        Me.Label20.Text = "Capacité levage 1"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(638, 104)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(56, 13)
        Me.Label34.TabIndex = 1105
        Me.Label34.Text = "Puissance"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(302, 258)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(101, 13)
        Me.Label24.TabIndex = 1113
        Me.Label24.Text = "Fréquence vibration"
        '
        'txtAlimentation
        '
        Me.txtAlimentation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlimentation.Location = New System.Drawing.Point(110, 48)
        Me.txtAlimentation.MaxLength = 50
        Me.txtAlimentation.Name = "txtAlimentation"
        Me.txtAlimentation.Size = New System.Drawing.Size(180, 20)
        Me.txtAlimentation.TabIndex = 1
        '
        'txtChargeMaxi
        '
        Me.txtChargeMaxi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChargeMaxi.Location = New System.Drawing.Point(411, 23)
        Me.txtChargeMaxi.MaxLength = 50
        Me.txtChargeMaxi.Name = "txtChargeMaxi"
        Me.txtChargeMaxi.Size = New System.Drawing.Size(180, 20)
        Me.txtChargeMaxi.TabIndex = 10
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(601, 130)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(93, 13)
        Me.Label33.TabIndex = 1102
        Me.Label33.Text = "Puissance requise"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(11, 206)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 13)
        Me.Label18.TabIndex = 1117
        Me.Label18.Text = "Capacité levage 2"
        '
        'txtPuissanceRequise
        '
        Me.txtPuissanceRequise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuissanceRequise.Location = New System.Drawing.Point(700, 127)
        Me.txtPuissanceRequise.MaxLength = 50
        Me.txtPuissanceRequise.Name = "txtPuissanceRequise"
        Me.txtPuissanceRequise.Size = New System.Drawing.Size(180, 20)
        Me.txtPuissanceRequise.TabIndex = 24
        '
        'txtForceArrachement
        '
        Me.txtForceArrachement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForceArrachement.Location = New System.Drawing.Point(411, 178)
        Me.txtForceArrachement.MaxLength = 50
        Me.txtForceArrachement.Name = "txtForceArrachement"
        Me.txtForceArrachement.Size = New System.Drawing.Size(180, 20)
        Me.txtForceArrachement.TabIndex = 16
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(603, 156)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(91, 13)
        Me.Label32.TabIndex = 1103
        Me.Label32.Text = "Puissance fournie"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(299, 180)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 13)
        Me.Label19.TabIndex = 1223
        Me.Label19.Text = "Force d'arrachement"
        '
        'txtPuissanceFournie
        '
        Me.txtPuissanceFournie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuissanceFournie.Location = New System.Drawing.Point(700, 151)
        Me.txtPuissanceFournie.MaxLength = 50
        Me.txtPuissanceFournie.Name = "txtPuissanceFournie"
        Me.txtPuissanceFournie.Size = New System.Drawing.Size(180, 20)
        Me.txtPuissanceFournie.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(40, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 1101
        Me.Label6.Text = "Alimentation"
        '
        'txtPorteeAPlat
        '
        Me.txtPorteeAPlat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorteeAPlat.Location = New System.Drawing.Point(700, 48)
        Me.txtPorteeAPlat.MaxLength = 50
        Me.txtPorteeAPlat.Name = "txtPorteeAPlat"
        Me.txtPorteeAPlat.Size = New System.Drawing.Size(180, 20)
        Me.txtPorteeAPlat.TabIndex = 21
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(327, 77)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 13)
        Me.Label17.TabIndex = 692
        Me.Label17.Text = "Consommation"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(647, 78)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(47, 13)
        Me.Label29.TabIndex = 1107
        Me.Label29.Text = "Pression"
        '
        'TxtCapLevage1
        '
        Me.TxtCapLevage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCapLevage1.Location = New System.Drawing.Point(110, 177)
        Me.TxtCapLevage1.MaxLength = 50
        Me.TxtCapLevage1.Name = "TxtCapLevage1"
        Me.TxtCapLevage1.Size = New System.Drawing.Size(180, 20)
        Me.TxtCapLevage1.TabIndex = 6
        '
        'txtPression
        '
        Me.txtPression.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPression.Location = New System.Drawing.Point(700, 74)
        Me.txtPression.MaxLength = 50
        Me.txtPression.Name = "txtPression"
        Me.txtPression.Size = New System.Drawing.Size(180, 20)
        Me.txtPression.TabIndex = 22
        '
        'txtClassementFeu
        '
        Me.txtClassementFeu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassementFeu.Location = New System.Drawing.Point(411, 49)
        Me.txtClassementFeu.MaxLength = 50
        Me.txtClassementFeu.Name = "txtClassementFeu"
        Me.txtClassementFeu.Size = New System.Drawing.Size(180, 20)
        Me.txtClassementFeu.TabIndex = 11
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(627, 52)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 1129
        Me.Label26.Text = "Portée à plat"
        '
        'txtBatterie
        '
        Me.txtBatterie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatterie.Location = New System.Drawing.Point(110, 126)
        Me.txtBatterie.MaxLength = 50
        Me.txtBatterie.Name = "txtBatterie"
        Me.txtBatterie.Size = New System.Drawing.Size(180, 20)
        Me.txtBatterie.TabIndex = 4
        '
        'txtPortee
        '
        Me.txtPortee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortee.Location = New System.Drawing.Point(700, 23)
        Me.txtPortee.MaxLength = 50
        Me.txtPortee.Name = "txtPortee"
        Me.txtPortee.Size = New System.Drawing.Size(180, 20)
        Me.txtPortee.TabIndex = 20
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(321, 232)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 13)
        Me.Label22.TabIndex = 1119
        Me.Label22.Text = "Force de frappe"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(656, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 13)
        Me.Label14.TabIndex = 1131
        Me.Label14.Text = "Portée"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(321, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 1215
        Me.Label16.Text = "Classement Feu"
        '
        'txtTemperature
        '
        Me.txtTemperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemperature.Location = New System.Drawing.Point(700, 203)
        Me.txtTemperature.MaxLength = 50
        Me.txtTemperature.Name = "txtTemperature"
        Me.txtTemperature.Size = New System.Drawing.Size(180, 20)
        Me.txtTemperature.TabIndex = 27
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(627, 208)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 13)
        Me.Label13.TabIndex = 1125
        Me.Label13.Text = "Température"
        '
        'txtForceFrappe
        '
        Me.txtForceFrappe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForceFrappe.Location = New System.Drawing.Point(411, 230)
        Me.txtForceFrappe.MaxLength = 50
        Me.txtForceFrappe.Name = "txtForceFrappe"
        Me.txtForceFrappe.Size = New System.Drawing.Size(180, 20)
        Me.txtForceFrappe.TabIndex = 18
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(61, 130)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(43, 13)
        Me.Label27.TabIndex = 1223
        Me.Label27.Text = "Batterie"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(319, 206)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(84, 13)
        Me.Label21.TabIndex = 1121
        Me.Label21.Text = "Force centrifuge"
        '
        'txtAmplification
        '
        Me.txtAmplification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmplification.Location = New System.Drawing.Point(110, 74)
        Me.txtAmplification.MaxLength = 50
        Me.txtAmplification.Name = "txtAmplification"
        Me.txtAmplification.Size = New System.Drawing.Size(180, 20)
        Me.txtAmplification.TabIndex = 2
        '
        'txtForceCentrifuge
        '
        Me.txtForceCentrifuge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtForceCentrifuge.Location = New System.Drawing.Point(411, 204)
        Me.txtForceCentrifuge.MaxLength = 50
        Me.txtForceCentrifuge.Name = "txtForceCentrifuge"
        Me.txtForceCentrifuge.Size = New System.Drawing.Size(180, 20)
        Me.txtForceCentrifuge.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(38, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 1133
        Me.Label11.Text = "Amplification"
        '
        'TxtConso
        '
        Me.TxtConso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConso.Location = New System.Drawing.Point(411, 75)
        Me.TxtConso.MaxLength = 50
        Me.TxtConso.Name = "TxtConso"
        Me.TxtConso.Size = New System.Drawing.Size(180, 20)
        Me.TxtConso.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(340, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 1212
        Me.Label15.Text = "Charge max"
        '
        'txtChargeUtile
        '
        Me.txtChargeUtile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChargeUtile.Location = New System.Drawing.Point(110, 256)
        Me.txtChargeUtile.MaxLength = 50
        Me.txtChargeUtile.Name = "txtChargeUtile"
        Me.txtChargeUtile.Size = New System.Drawing.Size(180, 20)
        Me.txtChargeUtile.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(51, 233)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 440
        Me.Label8.Text = "Carburant"
        '
        'txtCarburant
        '
        Me.txtCarburant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarburant.Location = New System.Drawing.Point(110, 230)
        Me.txtCarburant.MaxLength = 50
        Me.txtCarburant.Name = "txtCarburant"
        Me.txtCarburant.Size = New System.Drawing.Size(180, 20)
        Me.txtCarburant.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(41, 259)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 1210
        Me.Label7.Text = "Charge utile"
        '
        'txtDebit
        '
        Me.txtDebit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDebit.Location = New System.Drawing.Point(411, 101)
        Me.txtDebit.MaxLength = 50
        Me.txtDebit.Name = "txtDebit"
        Me.txtDebit.Size = New System.Drawing.Size(180, 20)
        Me.txtDebit.TabIndex = 13
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(371, 103)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 1123
        Me.Label25.Text = "Débit"
        '
        'txtCadence
        '
        Me.txtCadence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCadence.Location = New System.Drawing.Point(110, 151)
        Me.txtCadence.MaxLength = 50
        Me.txtCadence.Name = "txtCadence"
        Me.txtCadence.Size = New System.Drawing.Size(180, 20)
        Me.txtCadence.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(54, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 1127
        Me.Label5.Text = "Cadence"
        '
        'TxtEffortRelevage
        '
        Me.TxtEffortRelevage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEffortRelevage.Location = New System.Drawing.Point(411, 153)
        Me.TxtEffortRelevage.MaxLength = 50
        Me.TxtEffortRelevage.Name = "TxtEffortRelevage"
        Me.TxtEffortRelevage.Size = New System.Drawing.Size(180, 20)
        Me.TxtEffortRelevage.TabIndex = 15
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(327, 154)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(76, 13)
        Me.Label48.TabIndex = 1109
        Me.Label48.Text = "Effort relevage"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(49, 26)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(55, 13)
        Me.Label41.TabIndex = 979
        Me.Label41.Text = "Ampérage"
        '
        'txtAmperage
        '
        Me.txtAmperage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmperage.Location = New System.Drawing.Point(110, 22)
        Me.txtAmperage.MaxLength = 50
        Me.txtAmperage.Name = "txtAmperage"
        Me.txtAmperage.Size = New System.Drawing.Size(180, 20)
        Me.txtAmperage.TabIndex = 0
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(47, 103)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(57, 13)
        Me.Label67.TabIndex = 694
        Me.Label67.Text = "Autonomie"
        '
        'txtAutonomie
        '
        Me.txtAutonomie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutonomie.Location = New System.Drawing.Point(110, 100)
        Me.txtAutonomie.MaxLength = 50
        Me.txtAutonomie.Name = "txtAutonomie"
        Me.txtAutonomie.Size = New System.Drawing.Size(180, 20)
        Me.txtAutonomie.TabIndex = 3
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtVitesseMax)
        Me.GroupBox5.Controls.Add(Me.Label45)
        Me.GroupBox5.Controls.Add(Me.txtRegimeMoteur)
        Me.GroupBox5.Controls.Add(Me.txtMoteur)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Controls.Add(Me.Label44)
        Me.GroupBox5.Controls.Add(Me.txtMarqueMoteur)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.txtCylindree)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.txtNbVitesse)
        Me.GroupBox5.Controls.Add(Me.txtCouple)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.txtRendement)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.txtBoiteVitesse)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.txtPuissanceMoteur)
        Me.GroupBox5.Controls.Add(Me.txt0a100kmh)
        Me.GroupBox5.Controls.Add(Me.txt1000mDA)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.txtTurbo)
        Me.GroupBox5.Controls.Add(Me.txtBruit)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(6, 292)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(562, 205)
        Me.GroupBox5.TabIndex = 1133
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Motorisation"
        '
        'txtVitesseMax
        '
        Me.txtVitesseMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVitesseMax.Location = New System.Drawing.Point(375, 179)
        Me.txtVitesseMax.MaxLength = 50
        Me.txtVitesseMax.Name = "txtVitesseMax"
        Me.txtVitesseMax.Size = New System.Drawing.Size(180, 20)
        Me.txtVitesseMax.TabIndex = 13
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(304, 182)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(65, 13)
        Me.Label45.TabIndex = 702
        Me.Label45.Text = "Vitesse maxi"
        '
        'txtRegimeMoteur
        '
        Me.txtRegimeMoteur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegimeMoteur.Location = New System.Drawing.Point(375, 101)
        Me.txtRegimeMoteur.MaxLength = 50
        Me.txtRegimeMoteur.Name = "txtRegimeMoteur"
        Me.txtRegimeMoteur.Size = New System.Drawing.Size(180, 20)
        Me.txtRegimeMoteur.TabIndex = 10
        '
        'txtMoteur
        '
        Me.txtMoteur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMoteur.Location = New System.Drawing.Point(375, 23)
        Me.txtMoteur.MaxLength = 100
        Me.txtMoteur.Name = "txtMoteur"
        Me.txtMoteur.Size = New System.Drawing.Size(180, 20)
        Me.txtMoteur.TabIndex = 7
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(329, 26)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(40, 13)
        Me.Label43.TabIndex = 442
        Me.Label43.Text = "Moteur"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(326, 104)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 13)
        Me.Label44.TabIndex = 1140
        Me.Label44.Text = "Régime"
        '
        'txtMarqueMoteur
        '
        Me.txtMarqueMoteur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMarqueMoteur.Location = New System.Drawing.Point(95, 179)
        Me.txtMarqueMoteur.MaxLength = 100
        Me.txtMarqueMoteur.Name = "txtMarqueMoteur"
        Me.txtMarqueMoteur.Size = New System.Drawing.Size(180, 20)
        Me.txtMarqueMoteur.TabIndex = 6
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(46, 182)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(43, 13)
        Me.Label40.TabIndex = 834
        Me.Label40.Text = "Marque"
        '
        'txtCylindree
        '
        Me.txtCylindree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCylindree.Location = New System.Drawing.Point(95, 153)
        Me.txtCylindree.MaxLength = 50
        Me.txtCylindree.Name = "txtCylindree"
        Me.txtCylindree.Size = New System.Drawing.Size(180, 20)
        Me.txtCylindree.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(39, 156)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 13)
        Me.Label28.TabIndex = 690
        Me.Label28.Text = "Cylindrée"
        '
        'txtNbVitesse
        '
        Me.txtNbVitesse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbVitesse.Location = New System.Drawing.Point(375, 49)
        Me.txtNbVitesse.MaxLength = 50
        Me.txtNbVitesse.Name = "txtNbVitesse"
        Me.txtNbVitesse.Size = New System.Drawing.Size(180, 20)
        Me.txtNbVitesse.TabIndex = 8
        '
        'txtCouple
        '
        Me.txtCouple.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCouple.Location = New System.Drawing.Point(95, 127)
        Me.txtCouple.MaxLength = 50
        Me.txtCouple.Name = "txtCouple"
        Me.txtCouple.Size = New System.Drawing.Size(180, 20)
        Me.txtCouple.TabIndex = 4
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(49, 130)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(40, 13)
        Me.Label38.TabIndex = 832
        Me.Label38.Text = "Couple"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(312, 52)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(57, 13)
        Me.Label42.TabIndex = 708
        Me.Label42.Text = "Nb vitesse"
        '
        'txtRendement
        '
        Me.txtRendement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRendement.Location = New System.Drawing.Point(375, 127)
        Me.txtRendement.MaxLength = 100
        Me.txtRendement.Name = "txtRendement"
        Me.txtRendement.Size = New System.Drawing.Size(180, 20)
        Me.txtRendement.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(307, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 1138
        Me.Label3.Text = "Rendement"
        '
        'txtBoiteVitesse
        '
        Me.txtBoiteVitesse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBoiteVitesse.Location = New System.Drawing.Point(95, 101)
        Me.txtBoiteVitesse.MaxLength = 50
        Me.txtBoiteVitesse.Name = "txtBoiteVitesse"
        Me.txtBoiteVitesse.Size = New System.Drawing.Size(180, 20)
        Me.txtBoiteVitesse.TabIndex = 3
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(15, 104)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(74, 13)
        Me.Label31.TabIndex = 700
        Me.Label31.Text = "Boîte vitessse"
        '
        'txtPuissanceMoteur
        '
        Me.txtPuissanceMoteur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuissanceMoteur.Location = New System.Drawing.Point(375, 75)
        Me.txtPuissanceMoteur.MaxLength = 50
        Me.txtPuissanceMoteur.Name = "txtPuissanceMoteur"
        Me.txtPuissanceMoteur.Size = New System.Drawing.Size(180, 20)
        Me.txtPuissanceMoteur.TabIndex = 9
        '
        'txt0a100kmh
        '
        Me.txt0a100kmh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt0a100kmh.Location = New System.Drawing.Point(95, 23)
        Me.txt0a100kmh.MaxLength = 50
        Me.txt0a100kmh.Name = "txt0a100kmh"
        Me.txt0a100kmh.Size = New System.Drawing.Size(180, 20)
        Me.txt0a100kmh.TabIndex = 0
        '
        'txt1000mDA
        '
        Me.txt1000mDA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1000mDA.Location = New System.Drawing.Point(95, 49)
        Me.txt1000mDA.MaxLength = 50
        Me.txt1000mDA.Name = "txt1000mDA"
        Me.txt1000mDA.Size = New System.Drawing.Size(180, 20)
        Me.txt1000mDA.TabIndex = 1
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(29, 52)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 13)
        Me.Label39.TabIndex = 706
        Me.Label39.Text = "1000 m DA"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(290, 78)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(79, 13)
        Me.Label23.TabIndex = 824
        Me.Label23.Text = "Puissance (CV)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 705
        Me.Label2.Text = "0 -100 km/h"
        '
        'txtTurbo
        '
        Me.txtTurbo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTurbo.Location = New System.Drawing.Point(375, 153)
        Me.txtTurbo.MaxLength = 50
        Me.txtTurbo.Name = "txtTurbo"
        Me.txtTurbo.Size = New System.Drawing.Size(180, 20)
        Me.txtTurbo.TabIndex = 12
        '
        'txtBruit
        '
        Me.txtBruit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBruit.Location = New System.Drawing.Point(95, 75)
        Me.txtBruit.MaxLength = 50
        Me.txtBruit.Name = "txtBruit"
        Me.txtBruit.Size = New System.Drawing.Size(180, 20)
        Me.txtBruit.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(334, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 1135
        Me.Label4.Text = "Turbo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(61, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 1051
        Me.Label1.Text = "Bruit"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtRoueMotrice)
        Me.GroupBox1.Controls.Add(Me.TxtRoueDirectrices)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.txtPneuAvant)
        Me.GroupBox1.Controls.Add(Me.txtPneuArriere)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(577, 292)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 123)
        Me.GroupBox1.TabIndex = 1215
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Roue"
        '
        'TxtRoueMotrice
        '
        Me.TxtRoueMotrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoueMotrice.Location = New System.Drawing.Point(127, 71)
        Me.TxtRoueMotrice.MaxLength = 50
        Me.TxtRoueMotrice.Name = "TxtRoueMotrice"
        Me.TxtRoueMotrice.Size = New System.Drawing.Size(180, 20)
        Me.TxtRoueMotrice.TabIndex = 2
        '
        'TxtRoueDirectrices
        '
        Me.TxtRoueDirectrices.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoueDirectrices.Location = New System.Drawing.Point(127, 97)
        Me.TxtRoueDirectrices.MaxLength = 50
        Me.TxtRoueDirectrices.Name = "TxtRoueDirectrices"
        Me.TxtRoueDirectrices.Size = New System.Drawing.Size(180, 20)
        Me.TxtRoueDirectrices.TabIndex = 3
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(41, 74)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 13)
        Me.Label47.TabIndex = 1039
        Me.Label47.Text = "Roues motrices"
        '
        'txtPneuAvant
        '
        Me.txtPneuAvant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPneuAvant.Location = New System.Drawing.Point(127, 19)
        Me.txtPneuAvant.MaxLength = 50
        Me.txtPneuAvant.Name = "txtPneuAvant"
        Me.txtPneuAvant.Size = New System.Drawing.Size(180, 20)
        Me.txtPneuAvant.TabIndex = 0
        '
        'txtPneuArriere
        '
        Me.txtPneuArriere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPneuArriere.Location = New System.Drawing.Point(127, 45)
        Me.txtPneuArriere.MaxLength = 50
        Me.txtPneuArriere.Name = "txtPneuArriere"
        Me.txtPneuArriere.Size = New System.Drawing.Size(180, 20)
        Me.txtPneuArriere.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(56, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 1104
        Me.Label9.Text = "Pneu Avant"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(32, 101)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 1038
        Me.Label10.Text = "Roues directrices"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(57, 48)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(64, 13)
        Me.Label46.TabIndex = 1105
        Me.Label46.Text = "Pneu arrière"
        '
        'txtPalamares
        '
        Me.txtPalamares.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPalamares.Location = New System.Drawing.Point(638, 422)
        Me.txtPalamares.MaxLength = 500
        Me.txtPalamares.Multiline = True
        Me.txtPalamares.Name = "txtPalamares"
        Me.txtPalamares.Size = New System.Drawing.Size(253, 75)
        Me.txtPalamares.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(574, 426)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 1221
        Me.Label12.Text = "Palmarès"
        '
        'CtrlMaterielTPTab5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtPalamares)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "CtrlMaterielTPTab5"
        Me.Size = New System.Drawing.Size(900, 500)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAmplification As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDebit As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtEffortRelevage As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtAmperage As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents txtAutonomie As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTurbo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPalamares As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtBatterie As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtEffet As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtPuissanceMoteur As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtRendement As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAlimentation As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtCapLevage2 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtCapLevage1 As System.Windows.Forms.TextBox
    Friend WithEvents txtChargeUtile As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCarburant As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCadence As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtChargeMaxi As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtClassementFeu As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtConso As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtForceArrachement As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtForceCentrifuge As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtForceFrappe As System.Windows.Forms.TextBox
    Friend WithEvents txtFrequenceVibration As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtReservoir As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtPuissance As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtPuissanceRequise As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtPuissanceFournie As System.Windows.Forms.TextBox
    Friend WithEvents txtPorteeAPlat As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtPression As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtPortee As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtVoltage As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtVitesseRotation As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtBoiteVitesse As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txt0a100kmh As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBruit As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCouple As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtCylindree As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt1000mDA As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtMarqueMoteur As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtMoteur As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtNbVitesse As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtRegimeMoteur As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtVitesseMax As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TxtRoueMotrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtRoueDirectrices As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtPneuAvant As System.Windows.Forms.TextBox
    Friend WithEvents txtPneuArriere As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label

End Class
