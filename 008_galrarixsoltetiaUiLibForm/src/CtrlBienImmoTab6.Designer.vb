<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlBienImmoTab6
    Inherits System.Windows.Forms.UserControl

    'Control remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur de Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkCleVacance = New System.Windows.Forms.CheckBox()
        Me.chkGiteFrance = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkVirement = New System.Windows.Forms.CheckBox()
        Me.ChkPaiementPaypal = New System.Windows.Forms.CheckBox()
        Me.ChkPaiementEnLigne = New System.Windows.Forms.CheckBox()
        Me.ChkCarteBancaire = New System.Windows.Forms.CheckBox()
        Me.ChkChequeCadeauOK = New System.Windows.Forms.CheckBox()
        Me.ChkChequeVacanceOK = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtTarifDepotGarantie = New System.Windows.Forms.TextBox()
        Me.txtTarifArrhesADemander = New System.Windows.Forms.TextBox()
        Me.txtTarifCautionADemander = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtTarifTotalCharges = New System.Windows.Forms.TextBox()
        Me.txtTarifTaxeHabitation = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTarifTaxeFonciere = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBoxProprietaire = New System.Windows.Forms.GroupBox()
        Me.TxtSiteWebProprietaire = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFaxProprietaire = New System.Windows.Forms.MaskedTextBox()
        Me.txtTel2Proprietaire = New System.Windows.Forms.MaskedTextBox()
        Me.txtTel1Proprietaire = New System.Windows.Forms.MaskedTextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtRemarqueProprietaire = New System.Windows.Forms.TextBox()
        Me.CboCiviliteProprietaire = New galrarix.soltetia.UiLibForm.CboCiviliteType()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtMail2Proprietaire = New System.Windows.Forms.TextBox()
        Me.txtMail1Proprietaire = New System.Windows.Forms.TextBox()
        Me.txtPrenomProprietaire = New System.Windows.Forms.TextBox()
        Me.txtNomProprietaire = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBoxProprietaire.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCleVacance)
        Me.GroupBox1.Controls.Add(Me.chkGiteFrance)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBoxProprietaire)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(1133, 508)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informations Complémentaires"
        '
        'chkCleVacance
        '
        Me.chkCleVacance.AutoSize = True
        Me.chkCleVacance.Location = New System.Drawing.Point(617, 16)
        Me.chkCleVacance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCleVacance.Name = "chkCleVacance"
        Me.chkCleVacance.Size = New System.Drawing.Size(123, 21)
        Me.chkCleVacance.TabIndex = 373
        Me.chkCleVacance.Text = "Clés Vacances"
        Me.chkCleVacance.UseVisualStyleBackColor = True
        '
        'chkGiteFrance
        '
        Me.chkGiteFrance.AutoSize = True
        Me.chkGiteFrance.Location = New System.Drawing.Point(472, 16)
        Me.chkGiteFrance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkGiteFrance.Name = "chkGiteFrance"
        Me.chkGiteFrance.Size = New System.Drawing.Size(131, 21)
        Me.chkGiteFrance.TabIndex = 372
        Me.chkGiteFrance.Text = "Gîtes de France"
        Me.chkGiteFrance.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChkVirement)
        Me.GroupBox2.Controls.Add(Me.ChkPaiementPaypal)
        Me.GroupBox2.Controls.Add(Me.ChkPaiementEnLigne)
        Me.GroupBox2.Controls.Add(Me.ChkCarteBancaire)
        Me.GroupBox2.Controls.Add(Me.ChkChequeCadeauOK)
        Me.GroupBox2.Controls.Add(Me.ChkChequeVacanceOK)
        Me.GroupBox2.Location = New System.Drawing.Point(619, 284)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(489, 95)
        Me.GroupBox2.TabIndex = 371
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Moyens de paiement acceptés"
        '
        'ChkVirement
        '
        Me.ChkVirement.AutoSize = True
        Me.ChkVirement.Location = New System.Drawing.Point(291, 30)
        Me.ChkVirement.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkVirement.Name = "ChkVirement"
        Me.ChkVirement.Size = New System.Drawing.Size(86, 21)
        Me.ChkVirement.TabIndex = 188
        Me.ChkVirement.Text = "Virement"
        Me.ChkVirement.UseVisualStyleBackColor = True
        '
        'ChkPaiementPaypal
        '
        Me.ChkPaiementPaypal.AutoSize = True
        Me.ChkPaiementPaypal.Location = New System.Drawing.Point(21, 62)
        Me.ChkPaiementPaypal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkPaiementPaypal.Name = "ChkPaiementPaypal"
        Me.ChkPaiementPaypal.Size = New System.Drawing.Size(73, 21)
        Me.ChkPaiementPaypal.TabIndex = 187
        Me.ChkPaiementPaypal.Text = "Paypal"
        Me.ChkPaiementPaypal.UseVisualStyleBackColor = True
        '
        'ChkPaiementEnLigne
        '
        Me.ChkPaiementEnLigne.AutoSize = True
        Me.ChkPaiementEnLigne.Location = New System.Drawing.Point(291, 58)
        Me.ChkPaiementEnLigne.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkPaiementEnLigne.Name = "ChkPaiementEnLigne"
        Me.ChkPaiementEnLigne.Size = New System.Drawing.Size(148, 21)
        Me.ChkPaiementEnLigne.TabIndex = 186
        Me.ChkPaiementEnLigne.Text = "Paiement en Ligne"
        Me.ChkPaiementEnLigne.UseVisualStyleBackColor = True
        '
        'ChkCarteBancaire
        '
        Me.ChkCarteBancaire.AutoSize = True
        Me.ChkCarteBancaire.Location = New System.Drawing.Point(21, 32)
        Me.ChkCarteBancaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkCarteBancaire.Name = "ChkCarteBancaire"
        Me.ChkCarteBancaire.Size = New System.Drawing.Size(48, 21)
        Me.ChkCarteBancaire.TabIndex = 154
        Me.ChkCarteBancaire.Text = "CB"
        Me.ChkCarteBancaire.UseVisualStyleBackColor = True
        '
        'ChkChequeCadeauOK
        '
        Me.ChkChequeCadeauOK.AutoSize = True
        Me.ChkChequeCadeauOK.Location = New System.Drawing.Point(119, 58)
        Me.ChkChequeCadeauOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkChequeCadeauOK.Name = "ChkChequeCadeauOK"
        Me.ChkChequeCadeauOK.Size = New System.Drawing.Size(145, 21)
        Me.ChkChequeCadeauOK.TabIndex = 153
        Me.ChkChequeCadeauOK.Text = "Chèques Cadeaux"
        Me.ChkChequeCadeauOK.UseVisualStyleBackColor = True
        '
        'ChkChequeVacanceOK
        '
        Me.ChkChequeVacanceOK.AutoSize = True
        Me.ChkChequeVacanceOK.Location = New System.Drawing.Point(119, 30)
        Me.ChkChequeVacanceOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ChkChequeVacanceOK.Name = "ChkChequeVacanceOK"
        Me.ChkChequeVacanceOK.Size = New System.Drawing.Size(152, 21)
        Me.ChkChequeVacanceOK.TabIndex = 152
        Me.ChkChequeVacanceOK.Text = "Chèques Vacances"
        Me.ChkChequeVacanceOK.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtTarifDepotGarantie)
        Me.GroupBox5.Controls.Add(Me.txtTarifArrhesADemander)
        Me.GroupBox5.Controls.Add(Me.txtTarifCautionADemander)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.txtTarifTotalCharges)
        Me.GroupBox5.Controls.Add(Me.txtTarifTaxeHabitation)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.txtTarifTaxeFonciere)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Location = New System.Drawing.Point(20, 284)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox5.Size = New System.Drawing.Size(575, 129)
        Me.GroupBox5.TabIndex = 370
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Données informatives (non utilisées dans les calculs)"
        '
        'txtTarifDepotGarantie
        '
        Me.txtTarifDepotGarantie.Location = New System.Drawing.Point(180, 94)
        Me.txtTarifDepotGarantie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifDepotGarantie.Name = "txtTarifDepotGarantie"
        Me.txtTarifDepotGarantie.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifDepotGarantie.TabIndex = 281
        '
        'txtTarifArrhesADemander
        '
        Me.txtTarifArrhesADemander.Location = New System.Drawing.Point(180, 62)
        Me.txtTarifArrhesADemander.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifArrhesADemander.Name = "txtTarifArrhesADemander"
        Me.txtTarifArrhesADemander.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifArrhesADemander.TabIndex = 275
        '
        'txtTarifCautionADemander
        '
        Me.txtTarifCautionADemander.Location = New System.Drawing.Point(180, 30)
        Me.txtTarifCautionADemander.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifCautionADemander.Name = "txtTarifCautionADemander"
        Me.txtTarifCautionADemander.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifCautionADemander.TabIndex = 274
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(32, 94)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(122, 17)
        Me.Label24.TabIndex = 276
        Me.Label24.Text = "Dépôt de garantie"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(27, 62)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 17)
        Me.Label23.TabIndex = 273
        Me.Label23.Text = "Arrhes à demander"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(320, 96)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(97, 17)
        Me.Label20.TabIndex = 269
        Me.Label20.Text = "Total Charges"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(21, 30)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(136, 17)
        Me.Label22.TabIndex = 272
        Me.Label22.Text = "Caution à demander"
        '
        'txtTarifTotalCharges
        '
        Me.txtTarifTotalCharges.Location = New System.Drawing.Point(425, 92)
        Me.txtTarifTotalCharges.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifTotalCharges.Name = "txtTarifTotalCharges"
        Me.txtTarifTotalCharges.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifTotalCharges.TabIndex = 268
        '
        'txtTarifTaxeHabitation
        '
        Me.txtTarifTaxeHabitation.Location = New System.Drawing.Point(425, 30)
        Me.txtTarifTaxeHabitation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifTaxeHabitation.Name = "txtTarifTaxeHabitation"
        Me.txtTarifTaxeHabitation.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifTaxeHabitation.TabIndex = 284
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(311, 33)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(105, 17)
        Me.Label27.TabIndex = 279
        Me.Label27.Text = "Taxe habitation"
        '
        'txtTarifTaxeFonciere
        '
        Me.txtTarifTaxeFonciere.Location = New System.Drawing.Point(425, 62)
        Me.txtTarifTaxeFonciere.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTarifTaxeFonciere.Name = "txtTarifTaxeFonciere"
        Me.txtTarifTaxeFonciere.Size = New System.Drawing.Size(80, 22)
        Me.txtTarifTaxeFonciere.TabIndex = 283
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(320, 65)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 17)
        Me.Label25.TabIndex = 277
        Me.Label25.Text = "Taxe Foncière"
        '
        'GroupBoxProprietaire
        '
        Me.GroupBoxProprietaire.Controls.Add(Me.TxtSiteWebProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label4)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtFaxProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtTel2Proprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtTel1Proprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label32)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtRemarqueProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.CboCiviliteProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label33)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtMail2Proprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtMail1Proprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtPrenomProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.txtNomProprietaire)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label34)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label35)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label36)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label37)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label38)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label39)
        Me.GroupBoxProprietaire.Controls.Add(Me.Label40)
        Me.GroupBoxProprietaire.Location = New System.Drawing.Point(20, 36)
        Me.GroupBoxProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxProprietaire.Name = "GroupBoxProprietaire"
        Me.GroupBoxProprietaire.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBoxProprietaire.Size = New System.Drawing.Size(1059, 223)
        Me.GroupBoxProprietaire.TabIndex = 328
        Me.GroupBoxProprietaire.TabStop = False
        Me.GroupBoxProprietaire.Text = "Informations Propriétaire"
        '
        'TxtSiteWebProprietaire
        '
        Me.TxtSiteWebProprietaire.Location = New System.Drawing.Point(223, 145)
        Me.TxtSiteWebProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtSiteWebProprietaire.Name = "TxtSiteWebProprietaire"
        Me.TxtSiteWebProprietaire.Size = New System.Drawing.Size(755, 22)
        Me.TxtSiteWebProprietaire.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(56, 149)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(161, 17)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Site Internet propriétaire"
        '
        'txtFaxProprietaire
        '
        Me.txtFaxProprietaire.Location = New System.Drawing.Point(871, 34)
        Me.txtFaxProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFaxProprietaire.Mask = "00 00 00 00 00"
        Me.txtFaxProprietaire.Name = "txtFaxProprietaire"
        Me.txtFaxProprietaire.Size = New System.Drawing.Size(107, 22)
        Me.txtFaxProprietaire.TabIndex = 5
        '
        'txtTel2Proprietaire
        '
        Me.txtTel2Proprietaire.Location = New System.Drawing.Point(701, 33)
        Me.txtTel2Proprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTel2Proprietaire.Mask = "00 00 00 00 00"
        Me.txtTel2Proprietaire.Name = "txtTel2Proprietaire"
        Me.txtTel2Proprietaire.Size = New System.Drawing.Size(107, 22)
        Me.txtTel2Proprietaire.TabIndex = 4
        '
        'txtTel1Proprietaire
        '
        Me.txtTel1Proprietaire.Location = New System.Drawing.Point(508, 34)
        Me.txtTel1Proprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTel1Proprietaire.Mask = "00 00 00 00 00"
        Me.txtTel1Proprietaire.Name = "txtTel1Proprietaire"
        Me.txtTel1Proprietaire.Size = New System.Drawing.Size(107, 22)
        Me.txtTel1Proprietaire.TabIndex = 3
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(56, 181)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(153, 34)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "Remarque concernant " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le propriétaire"
        '
        'txtRemarqueProprietaire
        '
        Me.txtRemarqueProprietaire.Location = New System.Drawing.Point(219, 182)
        Me.txtRemarqueProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtRemarqueProprietaire.Multiline = True
        Me.txtRemarqueProprietaire.Name = "txtRemarqueProprietaire"
        Me.txtRemarqueProprietaire.Size = New System.Drawing.Size(759, 30)
        Me.txtRemarqueProprietaire.TabIndex = 8
        '
        'CboCiviliteProprietaire
        '
        Me.CboCiviliteProprietaire.Location = New System.Drawing.Point(116, 30)
        Me.CboCiviliteProprietaire.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.CboCiviliteProprietaire.Name = "CboCiviliteProprietaire"
        Me.CboCiviliteProprietaire.ShowElementAucun = True
        Me.CboCiviliteProprietaire.Size = New System.Drawing.Size(165, 28)
        Me.CboCiviliteProprietaire.TabIndex = 0
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(60, 37)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(48, 17)
        Me.Label33.TabIndex = 29
        Me.Label33.Text = "Civilité"
        '
        'txtMail2Proprietaire
        '
        Me.txtMail2Proprietaire.Location = New System.Drawing.Point(569, 106)
        Me.txtMail2Proprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMail2Proprietaire.Name = "txtMail2Proprietaire"
        Me.txtMail2Proprietaire.Size = New System.Drawing.Size(408, 22)
        Me.txtMail2Proprietaire.TabIndex = 7
        '
        'txtMail1Proprietaire
        '
        Me.txtMail1Proprietaire.Location = New System.Drawing.Point(116, 110)
        Me.txtMail1Proprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMail1Proprietaire.Name = "txtMail1Proprietaire"
        Me.txtMail1Proprietaire.Size = New System.Drawing.Size(372, 22)
        Me.txtMail1Proprietaire.TabIndex = 6
        '
        'txtPrenomProprietaire
        '
        Me.txtPrenomProprietaire.Location = New System.Drawing.Point(569, 66)
        Me.txtPrenomProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPrenomProprietaire.Name = "txtPrenomProprietaire"
        Me.txtPrenomProprietaire.Size = New System.Drawing.Size(408, 22)
        Me.txtPrenomProprietaire.TabIndex = 2
        '
        'txtNomProprietaire
        '
        Me.txtNomProprietaire.Location = New System.Drawing.Point(116, 66)
        Me.txtNomProprietaire.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtNomProprietaire.Name = "txtNomProprietaire"
        Me.txtNomProprietaire.Size = New System.Drawing.Size(372, 22)
        Me.txtNomProprietaire.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(60, 110)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 17)
        Me.Label34.TabIndex = 17
        Me.Label34.Text = "Mail1"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(831, 42)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(30, 17)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "Fax"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(519, 110)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(41, 17)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Mail2"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(504, 74)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(57, 17)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "Prénom"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(463, 42)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(36, 17)
        Me.Label38.TabIndex = 13
        Me.Label38.Text = "Tel1"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(656, 43)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(36, 17)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "Tel2"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(60, 74)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(37, 17)
        Me.Label40.TabIndex = 11
        Me.Label40.Text = "Nom"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(380, 16)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 17)
        Me.Label11.TabIndex = 327
        Me.Label11.Text = "Labelisation"
        '
        'CtrlBienImmoTab6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "CtrlBienImmoTab6"
        Me.Size = New System.Drawing.Size(1133, 508)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBoxProprietaire.ResumeLayout(False)
        Me.GroupBoxProprietaire.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBoxProprietaire As GroupBox
    Friend WithEvents TxtSiteWebProprietaire As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFaxProprietaire As MaskedTextBox
    Friend WithEvents txtTel2Proprietaire As MaskedTextBox
    Friend WithEvents txtTel1Proprietaire As MaskedTextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents txtRemarqueProprietaire As TextBox
    Friend WithEvents CboCiviliteProprietaire As CboCiviliteType
    Friend WithEvents Label33 As Label
    Friend WithEvents txtMail2Proprietaire As TextBox
    Friend WithEvents txtMail1Proprietaire As TextBox
    Friend WithEvents txtPrenomProprietaire As TextBox
    Friend WithEvents txtNomProprietaire As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents txtTarifDepotGarantie As TextBox
    Friend WithEvents txtTarifArrhesADemander As TextBox
    Friend WithEvents txtTarifCautionADemander As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTarifTotalCharges As TextBox
    Friend WithEvents txtTarifTaxeHabitation As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txtTarifTaxeFonciere As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ChkVirement As CheckBox
    Friend WithEvents ChkPaiementPaypal As CheckBox
    Friend WithEvents ChkPaiementEnLigne As CheckBox
    Friend WithEvents ChkCarteBancaire As CheckBox
    Friend WithEvents ChkChequeCadeauOK As CheckBox
    Friend WithEvents ChkChequeVacanceOK As CheckBox
    Friend WithEvents chkCleVacance As CheckBox
    Friend WithEvents chkGiteFrance As CheckBox
End Class
