<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlBienImmoTab5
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtOptionAchat = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNbLoyer = New System.Windows.Forms.TextBox()
        Me.txtLoyerSuivant = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt1erLoyer = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTarifAssurance = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LblReduc = New System.Windows.Forms.Label()
        Me.txtTarifHonorairesAgence = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTarifNettoyage = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtTarifRepasMatin = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtTarifRepasMidi = New System.Windows.Forms.TextBox()
        Me.txtTarifRepasSoir = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTarifOrdi = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTarifWifi = New System.Windows.Forms.TextBox()
        Me.txtTarifInternet = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTarifTaxeSejour = New System.Windows.Forms.TextBox()
        Me.txtTarifMenage = New System.Windows.Forms.TextBox()
        Me.txtTarifAnimaux = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTarifSuppAdulte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTarifElec = New System.Windows.Forms.TextBox()
        Me.txtTarifSuppEnfant = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTarifDraps = New System.Windows.Forms.TextBox()
        Me.txtTarifGaz = New System.Windows.Forms.TextBox()
        Me.txtTarifEau = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTarifChauffage = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTarifLinge = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTarifVaisselle = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CtrlItemTarif1 = New galrarix.soltetia.UiLibForm.CtrlItemTarifMulti()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.CtrlItemTarif1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(1133, 508)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tarifications à appliquer"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox2.Controls.Add(Me.txtOptionAchat)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txtNbLoyer)
        Me.GroupBox2.Controls.Add(Me.txtLoyerSuivant)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txt1erLoyer)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 442)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(1111, 63)
        Me.GroupBox2.TabIndex = 375
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LLD / LOA"
        '
        'txtOptionAchat
        '
        Me.txtOptionAchat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionAchat.Location = New System.Drawing.Point(955, 20)
        Me.txtOptionAchat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOptionAchat.MaxLength = 11
        Me.txtOptionAchat.Name = "txtOptionAchat"
        Me.txtOptionAchat.Size = New System.Drawing.Size(95, 23)
        Me.txtOptionAchat.TabIndex = 354
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(847, 26)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 17)
        Me.Label15.TabIndex = 353
        Me.Label15.Text = "Option d'achat"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(641, 26)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 17)
        Me.Label23.TabIndex = 350
        Me.Label23.Text = "Nb loyer"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(369, 26)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(107, 17)
        Me.Label24.TabIndex = 349
        Me.Label24.Text = "Loyers suivants"
        '
        'txtNbLoyer
        '
        Me.txtNbLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbLoyer.Location = New System.Drawing.Point(711, 20)
        Me.txtNbLoyer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNbLoyer.MaxLength = 11
        Me.txtNbLoyer.Name = "txtNbLoyer"
        Me.txtNbLoyer.Size = New System.Drawing.Size(95, 23)
        Me.txtNbLoyer.TabIndex = 348
        '
        'txtLoyerSuivant
        '
        Me.txtLoyerSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoyerSuivant.Location = New System.Drawing.Point(484, 20)
        Me.txtLoyerSuivant.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLoyerSuivant.MaxLength = 11
        Me.txtLoyerSuivant.Name = "txtLoyerSuivant"
        Me.txtLoyerSuivant.Size = New System.Drawing.Size(99, 23)
        Me.txtLoyerSuivant.TabIndex = 347
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(109, 26)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(111, 17)
        Me.Label25.TabIndex = 346
        Me.Label25.Text = "1er loyer + Frais"
        '
        'txt1erLoyer
        '
        Me.txt1erLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1erLoyer.Location = New System.Drawing.Point(225, 20)
        Me.txt1erLoyer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txt1erLoyer.MaxLength = 11
        Me.txt1erLoyer.Name = "txt1erLoyer"
        Me.txt1erLoyer.Size = New System.Drawing.Size(99, 23)
        Me.txt1erLoyer.TabIndex = 345
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTarifAssurance)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.LblReduc)
        Me.GroupBox4.Controls.Add(Me.txtTarifHonorairesAgence)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtTarifNettoyage)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 30)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(583, 84)
        Me.GroupBox4.TabIndex = 368
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tarification Unique"
        '
        'txtTarifAssurance
        '
        Me.txtTarifAssurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifAssurance.Location = New System.Drawing.Point(400, 22)
        Me.txtTarifAssurance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifAssurance.Name = "txtTarifAssurance"
        Me.txtTarifAssurance.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifAssurance.TabIndex = 2
        Me.txtTarifAssurance.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(316, 26)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 17)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Assurance"
        Me.Label19.Visible = False
        '
        'LblReduc
        '
        Me.LblReduc.AutoSize = True
        Me.LblReduc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReduc.Location = New System.Drawing.Point(489, 26)
        Me.LblReduc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblReduc.Name = "LblReduc"
        Me.LblReduc.Size = New System.Drawing.Size(20, 17)
        Me.LblReduc.TabIndex = 325
        Me.LblReduc.Text = "%"
        Me.LblReduc.Visible = False
        '
        'txtTarifHonorairesAgence
        '
        Me.txtTarifHonorairesAgence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifHonorairesAgence.Location = New System.Drawing.Point(169, 22)
        Me.txtTarifHonorairesAgence.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifHonorairesAgence.Name = "txtTarifHonorairesAgence"
        Me.txtTarifHonorairesAgence.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifHonorairesAgence.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(17, 26)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(129, 17)
        Me.Label26.TabIndex = 278
        Me.Label26.Text = "Honoraires agence"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(17, 59)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 17)
        Me.Label4.TabIndex = 294
        Me.Label4.Text = "Nettoyage fin séjour"
        '
        'txtTarifNettoyage
        '
        Me.txtTarifNettoyage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifNettoyage.Location = New System.Drawing.Point(169, 54)
        Me.txtTarifNettoyage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifNettoyage.Name = "txtTarifNettoyage"
        Me.txtTarifNettoyage.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifNettoyage.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.txtTarifOrdi)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtTarifWifi)
        Me.GroupBox3.Controls.Add(Me.txtTarifInternet)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtTarifTaxeSejour)
        Me.GroupBox3.Controls.Add(Me.txtTarifMenage)
        Me.GroupBox3.Controls.Add(Me.txtTarifAnimaux)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtTarifSuppAdulte)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txtTarifElec)
        Me.GroupBox3.Controls.Add(Me.txtTarifSuppEnfant)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtTarifDraps)
        Me.GroupBox3.Controls.Add(Me.txtTarifGaz)
        Me.GroupBox3.Controls.Add(Me.txtTarifEau)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtTarifChauffage)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtTarifLinge)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txtTarifVaisselle)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 124)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(583, 304)
        Me.GroupBox3.TabIndex = 367
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tarification journalière"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtTarifRepasMatin)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.txtTarifRepasMidi)
        Me.GroupBox5.Controls.Add(Me.txtTarifRepasSoir)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(16, 22)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox5.Size = New System.Drawing.Size(559, 60)
        Me.GroupBox5.TabIndex = 379
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Repas"
        '
        'txtTarifRepasMatin
        '
        Me.txtTarifRepasMatin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifRepasMatin.Location = New System.Drawing.Point(73, 23)
        Me.txtTarifRepasMatin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifRepasMatin.Name = "txtTarifRepasMatin"
        Me.txtTarifRepasMatin.Size = New System.Drawing.Size(81, 23)
        Me.txtTarifRepasMatin.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 27)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 17)
        Me.Label18.TabIndex = 370
        Me.Label18.Text = "Matin"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(217, 27)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 17)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Midi"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(400, 27)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 17)
        Me.Label22.TabIndex = 372
        Me.Label22.Text = "Soir"
        '
        'txtTarifRepasMidi
        '
        Me.txtTarifRepasMidi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifRepasMidi.Location = New System.Drawing.Point(260, 23)
        Me.txtTarifRepasMidi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifRepasMidi.Name = "txtTarifRepasMidi"
        Me.txtTarifRepasMidi.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifRepasMidi.TabIndex = 1
        '
        'txtTarifRepasSoir
        '
        Me.txtTarifRepasSoir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifRepasSoir.Location = New System.Drawing.Point(441, 23)
        Me.txtTarifRepasSoir.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifRepasSoir.Name = "txtTarifRepasSoir"
        Me.txtTarifRepasSoir.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifRepasSoir.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(415, 209)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 17)
        Me.Label17.TabIndex = 368
        Me.Label17.Text = "Gaz"
        '
        'txtTarifOrdi
        '
        Me.txtTarifOrdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifOrdi.Location = New System.Drawing.Point(293, 270)
        Me.txtTarifOrdi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifOrdi.Name = "txtTarifOrdi"
        Me.txtTarifOrdi.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifOrdi.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 209)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 362
        Me.Label5.Text = "Animaux"
        '
        'txtTarifWifi
        '
        Me.txtTarifWifi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifWifi.Location = New System.Drawing.Point(455, 270)
        Me.txtTarifWifi.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifWifi.Name = "txtTarifWifi"
        Me.txtTarifWifi.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifWifi.TabIndex = 14
        '
        'txtTarifInternet
        '
        Me.txtTarifInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifInternet.Location = New System.Drawing.Point(87, 270)
        Me.txtTarifInternet.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifInternet.Name = "txtTarifInternet"
        Me.txtTarifInternet.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifInternet.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(17, 273)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 17)
        Me.Label9.TabIndex = 303
        Me.Label9.Text = "Internet"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(413, 273)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 17)
        Me.Label6.TabIndex = 296
        Me.Label6.Text = "Wifi"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(16, 103)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 17)
        Me.Label12.TabIndex = 308
        Me.Label12.Text = "Taxe de séjour"
        '
        'txtTarifTaxeSejour
        '
        Me.txtTarifTaxeSejour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifTaxeSejour.Location = New System.Drawing.Point(177, 98)
        Me.txtTarifTaxeSejour.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifTaxeSejour.Name = "txtTarifTaxeSejour"
        Me.txtTarifTaxeSejour.Size = New System.Drawing.Size(79, 23)
        Me.txtTarifTaxeSejour.TabIndex = 0
        '
        'txtTarifMenage
        '
        Me.txtTarifMenage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifMenage.Location = New System.Drawing.Point(87, 238)
        Me.txtTarifMenage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifMenage.Name = "txtTarifMenage"
        Me.txtTarifMenage.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifMenage.TabIndex = 7
        '
        'txtTarifAnimaux
        '
        Me.txtTarifAnimaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifAnimaux.Location = New System.Drawing.Point(87, 206)
        Me.txtTarifAnimaux.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifAnimaux.Name = "txtTarifAnimaux"
        Me.txtTarifAnimaux.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifAnimaux.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 135)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(151, 17)
        Me.Label11.TabIndex = 305
        Me.Label11.Text = "Adulte Supplémentaire"
        '
        'txtTarifSuppAdulte
        '
        Me.txtTarifSuppAdulte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifSuppAdulte.Location = New System.Drawing.Point(176, 130)
        Me.txtTarifSuppAdulte.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifSuppAdulte.Name = "txtTarifSuppAdulte"
        Me.txtTarifSuppAdulte.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifSuppAdulte.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 241)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 17)
        Me.Label3.TabIndex = 292
        Me.Label3.Text = "Ménage"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 167)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 17)
        Me.Label10.TabIndex = 304
        Me.Label10.Text = "Enfant Supplémentaire"
        '
        'txtTarifElec
        '
        Me.txtTarifElec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifElec.Location = New System.Drawing.Point(293, 238)
        Me.txtTarifElec.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifElec.Name = "txtTarifElec"
        Me.txtTarifElec.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifElec.TabIndex = 10
        '
        'txtTarifSuppEnfant
        '
        Me.txtTarifSuppEnfant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifSuppEnfant.Location = New System.Drawing.Point(176, 162)
        Me.txtTarifSuppEnfant.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifSuppEnfant.Name = "txtTarifSuppEnfant"
        Me.txtTarifSuppEnfant.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifSuppEnfant.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(213, 241)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 17)
        Me.Label2.TabIndex = 288
        Me.Label2.Text = "Electricité"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(205, 273)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 17)
        Me.Label8.TabIndex = 301
        Me.Label8.Text = "Ordinateur"
        '
        'txtTarifDraps
        '
        Me.txtTarifDraps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifDraps.Location = New System.Drawing.Point(457, 100)
        Me.txtTarifDraps.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifDraps.Name = "txtTarifDraps"
        Me.txtTarifDraps.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifDraps.TabIndex = 3
        '
        'txtTarifGaz
        '
        Me.txtTarifGaz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifGaz.Location = New System.Drawing.Point(457, 206)
        Me.txtTarifGaz.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifGaz.Name = "txtTarifGaz"
        Me.txtTarifGaz.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifGaz.TabIndex = 12
        '
        'txtTarifEau
        '
        Me.txtTarifEau.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifEau.Location = New System.Drawing.Point(457, 238)
        Me.txtTarifEau.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifEau.Name = "txtTarifEau"
        Me.txtTarifEau.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifEau.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(332, 103)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 17)
        Me.Label14.TabIndex = 313
        Me.Label14.Text = "Fourniture Draps"
        '
        'txtTarifChauffage
        '
        Me.txtTarifChauffage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifChauffage.Location = New System.Drawing.Point(293, 207)
        Me.txtTarifChauffage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifChauffage.Name = "txtTarifChauffage"
        Me.txtTarifChauffage.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifChauffage.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(412, 241)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 17)
        Me.Label7.TabIndex = 298
        Me.Label7.Text = "Eau"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(209, 209)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 286
        Me.Label1.Text = "Chauffage"
        '
        'txtTarifLinge
        '
        Me.txtTarifLinge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifLinge.Location = New System.Drawing.Point(457, 132)
        Me.txtTarifLinge.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifLinge.Name = "txtTarifLinge"
        Me.txtTarifLinge.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifLinge.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(335, 135)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 17)
        Me.Label13.TabIndex = 314
        Me.Label13.Text = "Fourniture Linge"
        '
        'txtTarifVaisselle
        '
        Me.txtTarifVaisselle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTarifVaisselle.Location = New System.Drawing.Point(457, 164)
        Me.txtTarifVaisselle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifVaisselle.Name = "txtTarifVaisselle"
        Me.txtTarifVaisselle.Size = New System.Drawing.Size(80, 23)
        Me.txtTarifVaisselle.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(316, 167)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(133, 17)
        Me.Label16.TabIndex = 317
        Me.Label16.Text = "Fourniture Vaisselle"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(300, 418)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 17)
        Me.Label21.TabIndex = 334
        '
        'CtrlItemTarif1
        '
        Me.CtrlItemTarif1.AppContext = Nothing
        Me.CtrlItemTarif1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CtrlItemTarif1.Location = New System.Drawing.Point(603, 16)
        Me.CtrlItemTarif1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CtrlItemTarif1.MaximumSize = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.MinimumSize = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.Name = "CtrlItemTarif1"
        Me.CtrlItemTarif1.Size = New System.Drawing.Size(520, 431)
        Me.CtrlItemTarif1.TabIndex = 0
        Me.CtrlItemTarif1.VPro = False
        '
        'CtrlBienImmoTab5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlBienImmoTab5"
        Me.Size = New System.Drawing.Size(1133, 508)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlItemTarif1 As CtrlItemTarifMulti
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtTarifHonorairesAgence As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifSuppAdulte As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifSuppEnfant As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTarifLinge As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTarifDraps As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifVaisselle As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifTaxeSejour As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTarifInternet As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTarifGaz As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifEau As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTarifWifi As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTarifMenage As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTarifNettoyage As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifElec As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTarifChauffage As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTarifAssurance As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LblReduc As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtTarifAnimaux As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTarifOrdi As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifRepasMidi As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifRepasMatin As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifRepasSoir As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOptionAchat As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtNbLoyer As System.Windows.Forms.TextBox
    Friend WithEvents txtLoyerSuivant As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt1erLoyer As System.Windows.Forms.TextBox

End Class
