<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPersonneTab2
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
        Me.GroupBoxLangue = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkDE_parler = New System.Windows.Forms.CheckBox()
        Me.ChkDE_ecrit = New System.Windows.Forms.CheckBox()
        Me.ChkDE_lu = New System.Windows.Forms.CheckBox()
        Me.ChkES_parler = New System.Windows.Forms.CheckBox()
        Me.ChkES_ecrit = New System.Windows.Forms.CheckBox()
        Me.ChkES_lu = New System.Windows.Forms.CheckBox()
        Me.ChkEN_parler = New System.Windows.Forms.CheckBox()
        Me.ChkEN_ecrit = New System.Windows.Forms.CheckBox()
        Me.ChkEN_lu = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChkFR_parler = New System.Windows.Forms.CheckBox()
        Me.ChkFR_ecrit = New System.Windows.Forms.CheckBox()
        Me.ChkFR_lu = New System.Windows.Forms.CheckBox()
        Me.GroupBoxAnimation = New System.Windows.Forms.GroupBox()
        Me.ChkBAFA = New System.Windows.Forms.CheckBox()
        Me.ChkBAFD = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkVol_PPL = New System.Windows.Forms.CheckBox()
        Me.ChkVol_CPL = New System.Windows.Forms.CheckBox()
        Me.ChkVol_ATPL = New System.Windows.Forms.CheckBox()
        Me.GroupBoxNivScolaire = New System.Windows.Forms.GroupBox()
        Me.ChkBACPLUS8 = New System.Windows.Forms.CheckBox()
        Me.ChkBACPLUS4 = New System.Windows.Forms.CheckBox()
        Me.ChkBEP = New System.Windows.Forms.CheckBox()
        Me.ChkCAP = New System.Windows.Forms.CheckBox()
        Me.Chk_Brevet_College = New System.Windows.Forms.CheckBox()
        Me.ChkBAC = New System.Windows.Forms.CheckBox()
        Me.ChkBACPLUS5 = New System.Windows.Forms.CheckBox()
        Me.ChkBACPLUS2 = New System.Windows.Forms.CheckBox()
        Me.ChkBACPRO = New System.Windows.Forms.CheckBox()
        Me.ChkBACPLUS3 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxCACES = New System.Windows.Forms.GroupBox()
        Me.ChkCaces6 = New System.Windows.Forms.CheckBox()
        Me.ChkCaces2 = New System.Windows.Forms.CheckBox()
        Me.ChkCaces3 = New System.Windows.Forms.CheckBox()
        Me.ChkCaces1 = New System.Windows.Forms.CheckBox()
        Me.ChkCaces5 = New System.Windows.Forms.CheckBox()
        Me.ChkCaces4 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxPermis = New System.Windows.Forms.GroupBox()
        Me.ChkPermisA = New System.Windows.Forms.CheckBox()
        Me.ChkPermisB = New System.Windows.Forms.CheckBox()
        Me.ChkPermisC = New System.Windows.Forms.CheckBox()
        Me.ChkPermisD = New System.Windows.Forms.CheckBox()
        Me.ChkPermisE = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Chk_Bateau_Cotier = New System.Windows.Forms.CheckBox()
        Me.Chk_Bateau_Hauturier = New System.Windows.Forms.CheckBox()
        Me.Chk_Bateau_CarteMer = New System.Windows.Forms.CheckBox()
        Me.Chk_Bateau_Fluvial = New System.Windows.Forms.CheckBox()
        Me.Chk_Bateau_Peniche = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CboPersonneType1 = New galrarix.soltetia.UiLibForm.CboPersonneType()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboPersonneFonction1 = New galrarix.soltetia.UiLibForm.CboPersonneFonction()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxLangue.SuspendLayout()
        Me.GroupBoxAnimation.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxNivScolaire.SuspendLayout()
        Me.GroupBoxCACES.SuspendLayout()
        Me.GroupBoxPermis.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.CboPersonneFonction1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CboPersonneType1)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(822, 396)
        Me.GroupBox1.TabIndex = 170
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Permis / Fonctions / Connaissances"
        '
        'GroupBoxLangue
        '
        Me.GroupBoxLangue.Controls.Add(Me.Label4)
        Me.GroupBoxLangue.Controls.Add(Me.Label3)
        Me.GroupBoxLangue.Controls.Add(Me.Label2)
        Me.GroupBoxLangue.Controls.Add(Me.ChkDE_parler)
        Me.GroupBoxLangue.Controls.Add(Me.ChkDE_ecrit)
        Me.GroupBoxLangue.Controls.Add(Me.ChkDE_lu)
        Me.GroupBoxLangue.Controls.Add(Me.ChkES_parler)
        Me.GroupBoxLangue.Controls.Add(Me.ChkES_ecrit)
        Me.GroupBoxLangue.Controls.Add(Me.ChkES_lu)
        Me.GroupBoxLangue.Controls.Add(Me.ChkEN_parler)
        Me.GroupBoxLangue.Controls.Add(Me.ChkEN_ecrit)
        Me.GroupBoxLangue.Controls.Add(Me.ChkEN_lu)
        Me.GroupBoxLangue.Controls.Add(Me.Label1)
        Me.GroupBoxLangue.Controls.Add(Me.ChkFR_parler)
        Me.GroupBoxLangue.Controls.Add(Me.ChkFR_ecrit)
        Me.GroupBoxLangue.Controls.Add(Me.ChkFR_lu)
        Me.GroupBoxLangue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxLangue.Location = New System.Drawing.Point(24, 175)
        Me.GroupBoxLangue.Name = "GroupBoxLangue"
        Me.GroupBoxLangue.Size = New System.Drawing.Size(316, 138)
        Me.GroupBoxLangue.TabIndex = 319
        Me.GroupBoxLangue.TabStop = False
        Me.GroupBoxLangue.Text = "Langues"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Allemenad"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Espagnol"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Anglais"
        '
        'ChkDE_parler
        '
        Me.ChkDE_parler.AutoSize = True
        Me.ChkDE_parler.Location = New System.Drawing.Point(161, 101)
        Me.ChkDE_parler.Name = "ChkDE_parler"
        Me.ChkDE_parler.Size = New System.Drawing.Size(50, 17)
        Me.ChkDE_parler.TabIndex = 27
        Me.ChkDE_parler.Text = "Parlé"
        Me.ChkDE_parler.UseVisualStyleBackColor = True
        '
        'ChkDE_ecrit
        '
        Me.ChkDE_ecrit.AutoSize = True
        Me.ChkDE_ecrit.Location = New System.Drawing.Point(235, 101)
        Me.ChkDE_ecrit.Name = "ChkDE_ecrit"
        Me.ChkDE_ecrit.Size = New System.Drawing.Size(47, 17)
        Me.ChkDE_ecrit.TabIndex = 26
        Me.ChkDE_ecrit.Text = "Ecrit"
        Me.ChkDE_ecrit.UseVisualStyleBackColor = True
        '
        'ChkDE_lu
        '
        Me.ChkDE_lu.AutoSize = True
        Me.ChkDE_lu.Location = New System.Drawing.Point(95, 101)
        Me.ChkDE_lu.Name = "ChkDE_lu"
        Me.ChkDE_lu.Size = New System.Drawing.Size(38, 17)
        Me.ChkDE_lu.TabIndex = 25
        Me.ChkDE_lu.Text = "Lu"
        Me.ChkDE_lu.UseVisualStyleBackColor = True
        '
        'ChkES_parler
        '
        Me.ChkES_parler.AutoSize = True
        Me.ChkES_parler.Location = New System.Drawing.Point(161, 78)
        Me.ChkES_parler.Name = "ChkES_parler"
        Me.ChkES_parler.Size = New System.Drawing.Size(50, 17)
        Me.ChkES_parler.TabIndex = 24
        Me.ChkES_parler.Text = "Parlé"
        Me.ChkES_parler.UseVisualStyleBackColor = True
        '
        'ChkES_ecrit
        '
        Me.ChkES_ecrit.AutoSize = True
        Me.ChkES_ecrit.Location = New System.Drawing.Point(235, 78)
        Me.ChkES_ecrit.Name = "ChkES_ecrit"
        Me.ChkES_ecrit.Size = New System.Drawing.Size(47, 17)
        Me.ChkES_ecrit.TabIndex = 23
        Me.ChkES_ecrit.Text = "Ecrit"
        Me.ChkES_ecrit.UseVisualStyleBackColor = True
        '
        'ChkES_lu
        '
        Me.ChkES_lu.AutoSize = True
        Me.ChkES_lu.Location = New System.Drawing.Point(95, 78)
        Me.ChkES_lu.Name = "ChkES_lu"
        Me.ChkES_lu.Size = New System.Drawing.Size(38, 17)
        Me.ChkES_lu.TabIndex = 22
        Me.ChkES_lu.Text = "Lu"
        Me.ChkES_lu.UseVisualStyleBackColor = True
        '
        'ChkEN_parler
        '
        Me.ChkEN_parler.AutoSize = True
        Me.ChkEN_parler.Location = New System.Drawing.Point(161, 55)
        Me.ChkEN_parler.Name = "ChkEN_parler"
        Me.ChkEN_parler.Size = New System.Drawing.Size(50, 17)
        Me.ChkEN_parler.TabIndex = 21
        Me.ChkEN_parler.Text = "Parlé"
        Me.ChkEN_parler.UseVisualStyleBackColor = True
        '
        'ChkEN_ecrit
        '
        Me.ChkEN_ecrit.AutoSize = True
        Me.ChkEN_ecrit.Location = New System.Drawing.Point(235, 55)
        Me.ChkEN_ecrit.Name = "ChkEN_ecrit"
        Me.ChkEN_ecrit.Size = New System.Drawing.Size(47, 17)
        Me.ChkEN_ecrit.TabIndex = 20
        Me.ChkEN_ecrit.Text = "Ecrit"
        Me.ChkEN_ecrit.UseVisualStyleBackColor = True
        '
        'ChkEN_lu
        '
        Me.ChkEN_lu.AutoSize = True
        Me.ChkEN_lu.Location = New System.Drawing.Point(95, 55)
        Me.ChkEN_lu.Name = "ChkEN_lu"
        Me.ChkEN_lu.Size = New System.Drawing.Size(38, 17)
        Me.ChkEN_lu.TabIndex = 19
        Me.ChkEN_lu.Text = "Lu"
        Me.ChkEN_lu.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Français"
        '
        'ChkFR_parler
        '
        Me.ChkFR_parler.AutoSize = True
        Me.ChkFR_parler.Location = New System.Drawing.Point(161, 32)
        Me.ChkFR_parler.Name = "ChkFR_parler"
        Me.ChkFR_parler.Size = New System.Drawing.Size(50, 17)
        Me.ChkFR_parler.TabIndex = 17
        Me.ChkFR_parler.Text = "Parlé"
        Me.ChkFR_parler.UseVisualStyleBackColor = True
        '
        'ChkFR_ecrit
        '
        Me.ChkFR_ecrit.AutoSize = True
        Me.ChkFR_ecrit.Location = New System.Drawing.Point(235, 32)
        Me.ChkFR_ecrit.Name = "ChkFR_ecrit"
        Me.ChkFR_ecrit.Size = New System.Drawing.Size(47, 17)
        Me.ChkFR_ecrit.TabIndex = 16
        Me.ChkFR_ecrit.Text = "Ecrit"
        Me.ChkFR_ecrit.UseVisualStyleBackColor = True
        '
        'ChkFR_lu
        '
        Me.ChkFR_lu.AutoSize = True
        Me.ChkFR_lu.Location = New System.Drawing.Point(95, 32)
        Me.ChkFR_lu.Name = "ChkFR_lu"
        Me.ChkFR_lu.Size = New System.Drawing.Size(38, 17)
        Me.ChkFR_lu.TabIndex = 15
        Me.ChkFR_lu.Text = "Lu"
        Me.ChkFR_lu.UseVisualStyleBackColor = True
        '
        'GroupBoxAnimation
        '
        Me.GroupBoxAnimation.Controls.Add(Me.ChkBAFA)
        Me.GroupBoxAnimation.Controls.Add(Me.ChkBAFD)
        Me.GroupBoxAnimation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAnimation.Location = New System.Drawing.Point(241, 29)
        Me.GroupBoxAnimation.Name = "GroupBoxAnimation"
        Me.GroupBoxAnimation.Size = New System.Drawing.Size(99, 140)
        Me.GroupBoxAnimation.TabIndex = 318
        Me.GroupBoxAnimation.TabStop = False
        Me.GroupBoxAnimation.Text = "Animation"
        '
        'ChkBAFA
        '
        Me.ChkBAFA.AutoSize = True
        Me.ChkBAFA.Location = New System.Drawing.Point(25, 25)
        Me.ChkBAFA.Name = "ChkBAFA"
        Me.ChkBAFA.Size = New System.Drawing.Size(53, 17)
        Me.ChkBAFA.TabIndex = 33
        Me.ChkBAFA.Text = "BAFA"
        Me.ChkBAFA.UseVisualStyleBackColor = True
        '
        'ChkBAFD
        '
        Me.ChkBAFD.AutoSize = True
        Me.ChkBAFD.Location = New System.Drawing.Point(25, 48)
        Me.ChkBAFD.Name = "ChkBAFD"
        Me.ChkBAFD.Size = New System.Drawing.Size(54, 17)
        Me.ChkBAFD.TabIndex = 34
        Me.ChkBAFD.Text = "BAFD"
        Me.ChkBAFD.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkVol_PPL)
        Me.GroupBox2.Controls.Add(Me.ChkVol_CPL)
        Me.GroupBox2.Controls.Add(Me.ChkVol_ATPL)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(280, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(115, 152)
        Me.GroupBox2.TabIndex = 317
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Aviation"
        '
        'ChkVol_PPL
        '
        Me.ChkVol_PPL.AutoSize = True
        Me.ChkVol_PPL.Location = New System.Drawing.Point(44, 42)
        Me.ChkVol_PPL.Name = "ChkVol_PPL"
        Me.ChkVol_PPL.Size = New System.Drawing.Size(46, 17)
        Me.ChkVol_PPL.TabIndex = 28
        Me.ChkVol_PPL.Text = "PPL"
        Me.ChkVol_PPL.UseVisualStyleBackColor = True
        '
        'ChkVol_CPL
        '
        Me.ChkVol_CPL.AutoSize = True
        Me.ChkVol_CPL.Location = New System.Drawing.Point(44, 65)
        Me.ChkVol_CPL.Name = "ChkVol_CPL"
        Me.ChkVol_CPL.Size = New System.Drawing.Size(46, 17)
        Me.ChkVol_CPL.TabIndex = 18
        Me.ChkVol_CPL.Text = "CPL"
        Me.ChkVol_CPL.UseVisualStyleBackColor = True
        '
        'ChkVol_ATPL
        '
        Me.ChkVol_ATPL.AutoSize = True
        Me.ChkVol_ATPL.Location = New System.Drawing.Point(44, 22)
        Me.ChkVol_ATPL.Name = "ChkVol_ATPL"
        Me.ChkVol_ATPL.Size = New System.Drawing.Size(53, 17)
        Me.ChkVol_ATPL.TabIndex = 19
        Me.ChkVol_ATPL.Text = "ATPL"
        Me.ChkVol_ATPL.UseVisualStyleBackColor = True
        '
        'GroupBoxNivScolaire
        '
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPLUS8)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPLUS4)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBEP)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkCAP)
        Me.GroupBoxNivScolaire.Controls.Add(Me.Chk_Brevet_College)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBAC)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPLUS5)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPLUS2)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPRO)
        Me.GroupBoxNivScolaire.Controls.Add(Me.ChkBACPLUS3)
        Me.GroupBoxNivScolaire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxNivScolaire.Location = New System.Drawing.Point(24, 29)
        Me.GroupBoxNivScolaire.Name = "GroupBoxNivScolaire"
        Me.GroupBoxNivScolaire.Size = New System.Drawing.Size(211, 140)
        Me.GroupBoxNivScolaire.TabIndex = 316
        Me.GroupBoxNivScolaire.TabStop = False
        Me.GroupBoxNivScolaire.Text = "Niveau Scolaire"
        '
        'ChkBACPLUS8
        '
        Me.ChkBACPLUS8.AutoSize = True
        Me.ChkBACPLUS8.Location = New System.Drawing.Point(119, 113)
        Me.ChkBACPLUS8.Name = "ChkBACPLUS8"
        Me.ChkBACPLUS8.Size = New System.Drawing.Size(62, 17)
        Me.ChkBACPLUS8.TabIndex = 312
        Me.ChkBACPLUS8.Text = "BAC +8"
        Me.ChkBACPLUS8.UseVisualStyleBackColor = True
        '
        'ChkBACPLUS4
        '
        Me.ChkBACPLUS4.AutoSize = True
        Me.ChkBACPLUS4.Location = New System.Drawing.Point(119, 69)
        Me.ChkBACPLUS4.Name = "ChkBACPLUS4"
        Me.ChkBACPLUS4.Size = New System.Drawing.Size(62, 17)
        Me.ChkBACPLUS4.TabIndex = 309
        Me.ChkBACPLUS4.Text = "BAC +4"
        Me.ChkBACPLUS4.UseVisualStyleBackColor = True
        '
        'ChkBEP
        '
        Me.ChkBEP.AutoSize = True
        Me.ChkBEP.Location = New System.Drawing.Point(14, 69)
        Me.ChkBEP.Name = "ChkBEP"
        Me.ChkBEP.Size = New System.Drawing.Size(47, 17)
        Me.ChkBEP.TabIndex = 30
        Me.ChkBEP.Text = "BEP"
        Me.ChkBEP.UseVisualStyleBackColor = True
        '
        'ChkCAP
        '
        Me.ChkCAP.AutoSize = True
        Me.ChkCAP.Location = New System.Drawing.Point(14, 46)
        Me.ChkCAP.Name = "ChkCAP"
        Me.ChkCAP.Size = New System.Drawing.Size(47, 17)
        Me.ChkCAP.TabIndex = 29
        Me.ChkCAP.Text = "CAP"
        Me.ChkCAP.UseVisualStyleBackColor = True
        '
        'Chk_Brevet_College
        '
        Me.Chk_Brevet_College.AutoSize = True
        Me.Chk_Brevet_College.Location = New System.Drawing.Point(14, 23)
        Me.Chk_Brevet_College.Name = "Chk_Brevet_College"
        Me.Chk_Brevet_College.Size = New System.Drawing.Size(95, 17)
        Me.Chk_Brevet_College.TabIndex = 311
        Me.Chk_Brevet_College.Text = "Brevet Collège"
        Me.Chk_Brevet_College.UseVisualStyleBackColor = True
        '
        'ChkBAC
        '
        Me.ChkBAC.AutoSize = True
        Me.ChkBAC.Location = New System.Drawing.Point(14, 115)
        Me.ChkBAC.Name = "ChkBAC"
        Me.ChkBAC.Size = New System.Drawing.Size(47, 17)
        Me.ChkBAC.TabIndex = 32
        Me.ChkBAC.Text = "BAC"
        Me.ChkBAC.UseVisualStyleBackColor = True
        '
        'ChkBACPLUS5
        '
        Me.ChkBACPLUS5.AutoSize = True
        Me.ChkBACPLUS5.Location = New System.Drawing.Point(119, 90)
        Me.ChkBACPLUS5.Name = "ChkBACPLUS5"
        Me.ChkBACPLUS5.Size = New System.Drawing.Size(62, 17)
        Me.ChkBACPLUS5.TabIndex = 310
        Me.ChkBACPLUS5.Text = "BAC +5"
        Me.ChkBACPLUS5.UseVisualStyleBackColor = True
        '
        'ChkBACPLUS2
        '
        Me.ChkBACPLUS2.AutoSize = True
        Me.ChkBACPLUS2.Location = New System.Drawing.Point(119, 25)
        Me.ChkBACPLUS2.Name = "ChkBACPLUS2"
        Me.ChkBACPLUS2.Size = New System.Drawing.Size(62, 17)
        Me.ChkBACPLUS2.TabIndex = 26
        Me.ChkBACPLUS2.Text = "BAC +2"
        Me.ChkBACPLUS2.UseVisualStyleBackColor = True
        '
        'ChkBACPRO
        '
        Me.ChkBACPRO.AutoSize = True
        Me.ChkBACPRO.Location = New System.Drawing.Point(14, 92)
        Me.ChkBACPRO.Name = "ChkBACPRO"
        Me.ChkBACPRO.Size = New System.Drawing.Size(73, 17)
        Me.ChkBACPRO.TabIndex = 31
        Me.ChkBACPRO.Text = "BAC PRO"
        Me.ChkBACPRO.UseVisualStyleBackColor = True
        '
        'ChkBACPLUS3
        '
        Me.ChkBACPLUS3.AutoSize = True
        Me.ChkBACPLUS3.Location = New System.Drawing.Point(119, 48)
        Me.ChkBACPLUS3.Name = "ChkBACPLUS3"
        Me.ChkBACPLUS3.Size = New System.Drawing.Size(62, 17)
        Me.ChkBACPLUS3.TabIndex = 308
        Me.ChkBACPLUS3.Text = "BAC +3"
        Me.ChkBACPLUS3.UseVisualStyleBackColor = True
        '
        'GroupBoxCACES
        '
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces6)
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces2)
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces3)
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces1)
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces5)
        Me.GroupBoxCACES.Controls.Add(Me.ChkCaces4)
        Me.GroupBoxCACES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxCACES.Location = New System.Drawing.Point(6, 201)
        Me.GroupBoxCACES.Name = "GroupBoxCACES"
        Me.GroupBoxCACES.Size = New System.Drawing.Size(389, 74)
        Me.GroupBoxCACES.TabIndex = 315
        Me.GroupBoxCACES.TabStop = False
        Me.GroupBoxCACES.Text = "CACES"
        '
        'ChkCaces6
        '
        Me.ChkCaces6.AutoSize = True
        Me.ChkCaces6.Location = New System.Drawing.Point(198, 41)
        Me.ChkCaces6.Name = "ChkCaces6"
        Me.ChkCaces6.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces6.TabIndex = 25
        Me.ChkCaces6.Text = "CACES 6"
        Me.ChkCaces6.UseVisualStyleBackColor = True
        '
        'ChkCaces2
        '
        Me.ChkCaces2.AutoSize = True
        Me.ChkCaces2.Location = New System.Drawing.Point(10, 41)
        Me.ChkCaces2.Name = "ChkCaces2"
        Me.ChkCaces2.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces2.TabIndex = 13
        Me.ChkCaces2.Text = "CACES 2"
        Me.ChkCaces2.UseVisualStyleBackColor = True
        '
        'ChkCaces3
        '
        Me.ChkCaces3.AutoSize = True
        Me.ChkCaces3.Location = New System.Drawing.Point(102, 19)
        Me.ChkCaces3.Name = "ChkCaces3"
        Me.ChkCaces3.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces3.TabIndex = 14
        Me.ChkCaces3.Text = "CACES 3"
        Me.ChkCaces3.UseVisualStyleBackColor = True
        '
        'ChkCaces1
        '
        Me.ChkCaces1.AutoSize = True
        Me.ChkCaces1.Location = New System.Drawing.Point(10, 18)
        Me.ChkCaces1.Name = "ChkCaces1"
        Me.ChkCaces1.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces1.TabIndex = 12
        Me.ChkCaces1.Text = "CACES 1"
        Me.ChkCaces1.UseVisualStyleBackColor = True
        '
        'ChkCaces5
        '
        Me.ChkCaces5.AutoSize = True
        Me.ChkCaces5.Location = New System.Drawing.Point(198, 18)
        Me.ChkCaces5.Name = "ChkCaces5"
        Me.ChkCaces5.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces5.TabIndex = 24
        Me.ChkCaces5.Text = "CACES 5"
        Me.ChkCaces5.UseVisualStyleBackColor = True
        '
        'ChkCaces4
        '
        Me.ChkCaces4.AutoSize = True
        Me.ChkCaces4.Location = New System.Drawing.Point(102, 41)
        Me.ChkCaces4.Name = "ChkCaces4"
        Me.ChkCaces4.Size = New System.Drawing.Size(70, 17)
        Me.ChkCaces4.TabIndex = 15
        Me.ChkCaces4.Text = "CACES 4"
        Me.ChkCaces4.UseVisualStyleBackColor = True
        '
        'GroupBoxPermis
        '
        Me.GroupBoxPermis.Controls.Add(Me.ChkPermisE)
        Me.GroupBoxPermis.Controls.Add(Me.ChkPermisA)
        Me.GroupBoxPermis.Controls.Add(Me.ChkPermisB)
        Me.GroupBoxPermis.Controls.Add(Me.ChkPermisC)
        Me.GroupBoxPermis.Controls.Add(Me.ChkPermisD)
        Me.GroupBoxPermis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxPermis.Location = New System.Drawing.Point(6, 34)
        Me.GroupBoxPermis.Name = "GroupBoxPermis"
        Me.GroupBoxPermis.Size = New System.Drawing.Size(131, 152)
        Me.GroupBoxPermis.TabIndex = 314
        Me.GroupBoxPermis.TabStop = False
        Me.GroupBoxPermis.Text = "Véhicules"
        '
        'ChkPermisA
        '
        Me.ChkPermisA.AutoSize = True
        Me.ChkPermisA.Location = New System.Drawing.Point(22, 30)
        Me.ChkPermisA.Name = "ChkPermisA"
        Me.ChkPermisA.Size = New System.Drawing.Size(67, 17)
        Me.ChkPermisA.TabIndex = 10
        Me.ChkPermisA.Text = "Permis A"
        Me.ChkPermisA.UseVisualStyleBackColor = True
        '
        'ChkPermisB
        '
        Me.ChkPermisB.AutoSize = True
        Me.ChkPermisB.Location = New System.Drawing.Point(22, 53)
        Me.ChkPermisB.Name = "ChkPermisB"
        Me.ChkPermisB.Size = New System.Drawing.Size(67, 17)
        Me.ChkPermisB.TabIndex = 11
        Me.ChkPermisB.Text = "Permis B"
        Me.ChkPermisB.UseVisualStyleBackColor = True
        '
        'ChkPermisC
        '
        Me.ChkPermisC.AutoSize = True
        Me.ChkPermisC.Location = New System.Drawing.Point(22, 76)
        Me.ChkPermisC.Name = "ChkPermisC"
        Me.ChkPermisC.Size = New System.Drawing.Size(67, 17)
        Me.ChkPermisC.TabIndex = 22
        Me.ChkPermisC.Text = "Permis C"
        Me.ChkPermisC.UseVisualStyleBackColor = True
        '
        'ChkPermisD
        '
        Me.ChkPermisD.AutoSize = True
        Me.ChkPermisD.Location = New System.Drawing.Point(22, 99)
        Me.ChkPermisD.Name = "ChkPermisD"
        Me.ChkPermisD.Size = New System.Drawing.Size(68, 17)
        Me.ChkPermisD.TabIndex = 23
        Me.ChkPermisD.Text = "Permis D"
        Me.ChkPermisD.UseVisualStyleBackColor = True
        '
        'ChkPermisE
        '
        Me.ChkPermisE.AutoSize = True
        Me.ChkPermisE.Location = New System.Drawing.Point(22, 122)
        Me.ChkPermisE.Name = "ChkPermisE"
        Me.ChkPermisE.Size = New System.Drawing.Size(67, 17)
        Me.ChkPermisE.TabIndex = 24
        Me.ChkPermisE.Text = "Permis E"
        Me.ChkPermisE.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Chk_Bateau_Peniche)
        Me.GroupBox3.Controls.Add(Me.Chk_Bateau_Fluvial)
        Me.GroupBox3.Controls.Add(Me.Chk_Bateau_Cotier)
        Me.GroupBox3.Controls.Add(Me.Chk_Bateau_Hauturier)
        Me.GroupBox3.Controls.Add(Me.Chk_Bateau_CarteMer)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(143, 34)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(131, 150)
        Me.GroupBox3.TabIndex = 318
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bateau"
        '
        'Chk_Bateau_Cotier
        '
        Me.Chk_Bateau_Cotier.AutoSize = True
        Me.Chk_Bateau_Cotier.Location = New System.Drawing.Point(44, 42)
        Me.Chk_Bateau_Cotier.Name = "Chk_Bateau_Cotier"
        Me.Chk_Bateau_Cotier.Size = New System.Drawing.Size(53, 17)
        Me.Chk_Bateau_Cotier.TabIndex = 28
        Me.Chk_Bateau_Cotier.Text = "Côtier"
        Me.Chk_Bateau_Cotier.UseVisualStyleBackColor = True
        '
        'Chk_Bateau_Hauturier
        '
        Me.Chk_Bateau_Hauturier.AutoSize = True
        Me.Chk_Bateau_Hauturier.Location = New System.Drawing.Point(44, 65)
        Me.Chk_Bateau_Hauturier.Name = "Chk_Bateau_Hauturier"
        Me.Chk_Bateau_Hauturier.Size = New System.Drawing.Size(69, 17)
        Me.Chk_Bateau_Hauturier.TabIndex = 18
        Me.Chk_Bateau_Hauturier.Text = "Hauturier"
        Me.Chk_Bateau_Hauturier.UseVisualStyleBackColor = True
        '
        'Chk_Bateau_CarteMer
        '
        Me.Chk_Bateau_CarteMer.AutoSize = True
        Me.Chk_Bateau_CarteMer.Location = New System.Drawing.Point(44, 22)
        Me.Chk_Bateau_CarteMer.Name = "Chk_Bateau_CarteMer"
        Me.Chk_Bateau_CarteMer.Size = New System.Drawing.Size(72, 17)
        Me.Chk_Bateau_CarteMer.TabIndex = 19
        Me.Chk_Bateau_CarteMer.Text = "Carte Mer"
        Me.Chk_Bateau_CarteMer.UseVisualStyleBackColor = True
        '
        'Chk_Bateau_Fluvial
        '
        Me.Chk_Bateau_Fluvial.AutoSize = True
        Me.Chk_Bateau_Fluvial.Location = New System.Drawing.Point(44, 88)
        Me.Chk_Bateau_Fluvial.Name = "Chk_Bateau_Fluvial"
        Me.Chk_Bateau_Fluvial.Size = New System.Drawing.Size(56, 17)
        Me.Chk_Bateau_Fluvial.TabIndex = 29
        Me.Chk_Bateau_Fluvial.Text = "Fluvial"
        Me.Chk_Bateau_Fluvial.UseVisualStyleBackColor = True
        '
        'Chk_Bateau_Peniche
        '
        Me.Chk_Bateau_Peniche.AutoSize = True
        Me.Chk_Bateau_Peniche.Location = New System.Drawing.Point(44, 107)
        Me.Chk_Bateau_Peniche.Name = "Chk_Bateau_Peniche"
        Me.Chk_Bateau_Peniche.Size = New System.Drawing.Size(65, 17)
        Me.Chk_Bateau_Peniche.TabIndex = 30
        Me.Chk_Bateau_Peniche.Text = "Peniche"
        Me.Chk_Bateau_Peniche.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBoxNivScolaire)
        Me.GroupBox4.Controls.Add(Me.GroupBoxLangue)
        Me.GroupBox4.Controls.Add(Me.GroupBoxAnimation)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(433, 20)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(369, 370)
        Me.GroupBox4.TabIndex = 320
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Connaissances / Diplômes"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox2)
        Me.GroupBox5.Controls.Add(Me.GroupBoxPermis)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        Me.GroupBox5.Controls.Add(Me.GroupBoxCACES)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(21, 104)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(406, 286)
        Me.GroupBox5.TabIndex = 321
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Permis / Autorisations de conduite"
        '
        'CboPersonneType1
        '
        Me.CboPersonneType1.Location = New System.Drawing.Point(129, 32)
        Me.CboPersonneType1.Name = "CboPersonneType1"
        Me.CboPersonneType1.ShowElementAucun = True
        Me.CboPersonneType1.Size = New System.Drawing.Size(257, 23)
        Me.CboPersonneType1.TabIndex = 322
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(61, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 323
        Me.Label8.Text = "Catégorie"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(65, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 324
        Me.Label5.Text = "Fonction"
        '
        'CboPersonneFonction1
        '
        Me.CboPersonneFonction1.Location = New System.Drawing.Point(129, 61)
        Me.CboPersonneFonction1.Name = "CboPersonneFonction1"
        Me.CboPersonneFonction1.ShowElementAucun = True
        Me.CboPersonneFonction1.Size = New System.Drawing.Size(257, 23)
        Me.CboPersonneFonction1.TabIndex = 325
        '
        'CtrlPersonneTab2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlPersonneTab2"
        Me.Size = New System.Drawing.Size(850, 413)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxLangue.ResumeLayout(False)
        Me.GroupBoxLangue.PerformLayout()
        Me.GroupBoxAnimation.ResumeLayout(False)
        Me.GroupBoxAnimation.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxNivScolaire.ResumeLayout(False)
        Me.GroupBoxNivScolaire.PerformLayout()
        Me.GroupBoxCACES.ResumeLayout(False)
        Me.GroupBoxCACES.PerformLayout()
        Me.GroupBoxPermis.ResumeLayout(False)
        Me.GroupBoxPermis.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ChkPermisD As CheckBox
    Friend WithEvents ChkCaces4 As CheckBox
    Friend WithEvents ChkPermisB As CheckBox
    Friend WithEvents ChkPermisC As CheckBox
    Friend WithEvents ChkBACPRO As CheckBox
    Friend WithEvents ChkVol_ATPL As CheckBox
    Friend WithEvents ChkBACPLUS2 As CheckBox
    Friend WithEvents ChkCaces6 As CheckBox
    Friend WithEvents ChkCaces5 As CheckBox
    Friend WithEvents ChkCaces1 As CheckBox
    Friend WithEvents ChkBAC As CheckBox
    Friend WithEvents ChkVol_PPL As CheckBox
    Friend WithEvents ChkCAP As CheckBox
    Friend WithEvents ChkBAFD As CheckBox
    Friend WithEvents ChkBAFA As CheckBox
    Friend WithEvents ChkPermisA As CheckBox
    Friend WithEvents ChkBEP As CheckBox
    Friend WithEvents ChkVol_CPL As CheckBox
    Friend WithEvents ChkCaces3 As CheckBox
    Friend WithEvents ChkCaces2 As CheckBox
    Friend WithEvents Chk_Brevet_College As CheckBox
    Friend WithEvents ChkBACPLUS5 As CheckBox
    Friend WithEvents ChkBACPLUS4 As CheckBox
    Friend WithEvents ChkBACPLUS3 As CheckBox
    Friend WithEvents GroupBoxPermis As GroupBox
    Friend WithEvents GroupBoxAnimation As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBoxNivScolaire As GroupBox
    Friend WithEvents GroupBoxCACES As GroupBox
    Friend WithEvents ChkBACPLUS8 As CheckBox
    Friend WithEvents GroupBoxLangue As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ChkDE_parler As CheckBox
    Friend WithEvents ChkDE_ecrit As CheckBox
    Friend WithEvents ChkDE_lu As CheckBox
    Friend WithEvents ChkES_parler As CheckBox
    Friend WithEvents ChkES_ecrit As CheckBox
    Friend WithEvents ChkES_lu As CheckBox
    Friend WithEvents ChkEN_parler As CheckBox
    Friend WithEvents ChkEN_ecrit As CheckBox
    Friend WithEvents ChkEN_lu As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ChkFR_parler As CheckBox
    Friend WithEvents ChkFR_ecrit As CheckBox
    Friend WithEvents ChkFR_lu As CheckBox
    Friend WithEvents ChkPermisE As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Chk_Bateau_Cotier As CheckBox
    Friend WithEvents Chk_Bateau_Hauturier As CheckBox
    Friend WithEvents Chk_Bateau_CarteMer As CheckBox
    Friend WithEvents Chk_Bateau_Peniche As CheckBox
    Friend WithEvents Chk_Bateau_Fluvial As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents CboPersonneType1 As CboPersonneType
    Friend WithEvents Label8 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents CboPersonneFonction1 As CboPersonneFonction
End Class
