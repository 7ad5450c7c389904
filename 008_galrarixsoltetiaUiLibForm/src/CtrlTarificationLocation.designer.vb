<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlTarificationLocation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlTarificationLocation))
        Me.lblIdTarification = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIdTarification = New System.Windows.Forms.TextBox()
        Me.txtTauxTVA = New System.Windows.Forms.TextBox()
        Me.txtMontantBase = New System.Windows.Forms.TextBox()
        Me.txtpourcentageReduc = New System.Windows.Forms.TextBox()
        Me.LblReduc = New System.Windows.Forms.Label()
        Me.lblTva = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblRermarque = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.GroupBoxTarifBase = New System.Windows.Forms.GroupBox()
        Me.CtrlLabelMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.RadioTarifBaseByItem = New System.Windows.Forms.RadioButton()
        Me.RadioTarifBaseUnique = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioTotalLLD = New System.Windows.Forms.RadioButton()
        Me.lblMessAlertTarifLocLiee = New System.Windows.Forms.Label()
        Me.CtrlLabelMonnaie3 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.TxtTotalPredefiniJournalier = New System.Windows.Forms.TextBox()
        Me.RadioTotalFixeJournalier = New System.Windows.Forms.RadioButton()
        Me.RadioTotalCalculer = New System.Windows.Forms.RadioButton()
        Me.RadioTotalFixe = New System.Windows.Forms.RadioButton()
        Me.TxtTotalPredefini = New System.Windows.Forms.TextBox()
        Me.CtrlLabelMonnaie2 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboFrequenceTarification1 = New galrarix.soltetia.UiLibForm.CboFrequenceTarification()
        Me.CboTypeTarif1 = New galrarix.soltetia.UiLibForm.CboTypeTarif()
        Me.ChkApplicAssurance = New System.Windows.Forms.CheckBox()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxTarifBase.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblIdTarification
        '
        Me.lblIdTarification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIdTarification.AutoSize = True
        Me.lblIdTarification.Enabled = False
        Me.lblIdTarification.Location = New System.Drawing.Point(22, 16)
        Me.lblIdTarification.Name = "lblIdTarification"
        Me.lblIdTarification.Size = New System.Drawing.Size(74, 13)
        Me.lblIdTarification.TabIndex = 0
        Me.lblIdTarification.Text = "N° Tarification"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Réduction client"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Taux TVA"
        '
        'txtIdTarification
        '
        Me.txtIdTarification.ForeColor = System.Drawing.Color.DarkGray
        Me.txtIdTarification.Location = New System.Drawing.Point(135, 13)
        Me.txtIdTarification.MaxLength = 10
        Me.txtIdTarification.Name = "txtIdTarification"
        Me.txtIdTarification.ReadOnly = True
        Me.txtIdTarification.Size = New System.Drawing.Size(94, 20)
        Me.txtIdTarification.TabIndex = 5
        '
        'txtTauxTVA
        '
        Me.txtTauxTVA.Location = New System.Drawing.Point(135, 127)
        Me.txtTauxTVA.MaxLength = 10
        Me.txtTauxTVA.Name = "txtTauxTVA"
        Me.txtTauxTVA.Size = New System.Drawing.Size(48, 20)
        Me.txtTauxTVA.TabIndex = 0
        Me.txtTauxTVA.Text = "20,00"
        '
        'txtMontantBase
        '
        Me.txtMontantBase.Enabled = False
        Me.txtMontantBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMontantBase.Location = New System.Drawing.Point(286, 25)
        Me.txtMontantBase.MaxLength = 10
        Me.txtMontantBase.Name = "txtMontantBase"
        Me.txtMontantBase.Size = New System.Drawing.Size(98, 20)
        Me.txtMontantBase.TabIndex = 1
        '
        'txtpourcentageReduc
        '
        Me.txtpourcentageReduc.Location = New System.Drawing.Point(136, 101)
        Me.txtpourcentageReduc.MaxLength = 10
        Me.txtpourcentageReduc.Name = "txtpourcentageReduc"
        Me.txtpourcentageReduc.Size = New System.Drawing.Size(47, 20)
        Me.txtpourcentageReduc.TabIndex = 1
        '
        'LblReduc
        '
        Me.LblReduc.AutoSize = True
        Me.LblReduc.Location = New System.Drawing.Point(190, 105)
        Me.LblReduc.Name = "LblReduc"
        Me.LblReduc.Size = New System.Drawing.Size(15, 13)
        Me.LblReduc.TabIndex = 17
        Me.LblReduc.Text = "%"
        '
        'lblTva
        '
        Me.lblTva.AutoSize = True
        Me.lblTva.Location = New System.Drawing.Point(190, 131)
        Me.lblTva.Name = "lblTva"
        Me.lblTva.Size = New System.Drawing.Size(15, 13)
        Me.lblTva.TabIndex = 18
        Me.lblTva.Text = "%"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblRermarque
        '
        Me.lblRermarque.AutoSize = True
        Me.lblRermarque.Location = New System.Drawing.Point(19, 196)
        Me.lblRermarque.Name = "lblRermarque"
        Me.lblRermarque.Size = New System.Drawing.Size(56, 13)
        Me.lblRermarque.TabIndex = 23
        Me.lblRermarque.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(22, 212)
        Me.txtRemarque.MaxLength = 2000
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(301, 71)
        Me.txtRemarque.TabIndex = 5
        '
        'GroupBoxTarifBase
        '
        Me.GroupBoxTarifBase.Controls.Add(Me.CtrlLabelMonnaie1)
        Me.GroupBoxTarifBase.Controls.Add(Me.RadioTarifBaseByItem)
        Me.GroupBoxTarifBase.Controls.Add(Me.RadioTarifBaseUnique)
        Me.GroupBoxTarifBase.Controls.Add(Me.txtMontantBase)
        Me.GroupBoxTarifBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxTarifBase.Location = New System.Drawing.Point(353, 8)
        Me.GroupBoxTarifBase.Name = "GroupBoxTarifBase"
        Me.GroupBoxTarifBase.Size = New System.Drawing.Size(441, 72)
        Me.GroupBoxTarifBase.TabIndex = 3
        Me.GroupBoxTarifBase.TabStop = False
        Me.GroupBoxTarifBase.Text = "Tarif de base à utiliser"
        '
        'CtrlLabelMonnaie1
        '
        Me.CtrlLabelMonnaie1.AppContext = Nothing
        Me.CtrlLabelMonnaie1.AutoSize = True
        Me.CtrlLabelMonnaie1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelMonnaie1.Location = New System.Drawing.Point(391, 27)
        Me.CtrlLabelMonnaie1.Name = "CtrlLabelMonnaie1"
        Me.CtrlLabelMonnaie1.Size = New System.Drawing.Size(16, 15)
        Me.CtrlLabelMonnaie1.TabIndex = 36
        '
        'RadioTarifBaseByItem
        '
        Me.RadioTarifBaseByItem.AutoSize = True
        Me.RadioTarifBaseByItem.Checked = True
        Me.RadioTarifBaseByItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTarifBaseByItem.Location = New System.Drawing.Point(26, 51)
        Me.RadioTarifBaseByItem.Name = "RadioTarifBaseByItem"
        Me.RadioTarifBaseByItem.Size = New System.Drawing.Size(303, 17)
        Me.RadioTarifBaseByItem.TabIndex = 2
        Me.RadioTarifBaseByItem.TabStop = True
        Me.RadioTarifBaseByItem.Text = "Tarif HT renseigné dans la fiche de chaque éléments loués"
        Me.RadioTarifBaseByItem.UseVisualStyleBackColor = True
        '
        'RadioTarifBaseUnique
        '
        Me.RadioTarifBaseUnique.AutoSize = True
        Me.RadioTarifBaseUnique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTarifBaseUnique.Location = New System.Drawing.Point(26, 25)
        Me.RadioTarifBaseUnique.Name = "RadioTarifBaseUnique"
        Me.RadioTarifBaseUnique.Size = New System.Drawing.Size(246, 17)
        Me.RadioTarifBaseUnique.TabIndex = 0
        Me.RadioTarifBaseUnique.Text = "Tarif HT identique pour chaque éléments loués"
        Me.RadioTarifBaseUnique.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Base horaire"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioTotalLLD)
        Me.GroupBox1.Controls.Add(Me.lblMessAlertTarifLocLiee)
        Me.GroupBox1.Controls.Add(Me.CtrlLabelMonnaie3)
        Me.GroupBox1.Controls.Add(Me.TxtTotalPredefiniJournalier)
        Me.GroupBox1.Controls.Add(Me.RadioTotalFixeJournalier)
        Me.GroupBox1.Controls.Add(Me.RadioTotalCalculer)
        Me.GroupBox1.Controls.Add(Me.RadioTotalFixe)
        Me.GroupBox1.Controls.Add(Me.TxtTotalPredefini)
        Me.GroupBox1.Controls.Add(Me.CtrlLabelMonnaie2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(353, 86)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 210)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calcul du Total"
        '
        'RadioTotalLLD
        '
        Me.RadioTotalLLD.AutoSize = True
        Me.RadioTotalLLD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTotalLLD.Location = New System.Drawing.Point(26, 92)
        Me.RadioTotalLLD.Name = "RadioTotalLLD"
        Me.RadioTotalLLD.Size = New System.Drawing.Size(89, 17)
        Me.RadioTotalLLD.TabIndex = 61
        Me.RadioTotalLLD.Text = "Location LLD"
        Me.RadioTotalLLD.UseVisualStyleBackColor = True
        '
        'lblMessAlertTarifLocLiee
        '
        Me.lblMessAlertTarifLocLiee.BackColor = System.Drawing.Color.White
        Me.lblMessAlertTarifLocLiee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessAlertTarifLocLiee.ForeColor = System.Drawing.Color.Teal
        Me.lblMessAlertTarifLocLiee.Location = New System.Drawing.Point(12, 119)
        Me.lblMessAlertTarifLocLiee.Name = "lblMessAlertTarifLocLiee"
        Me.lblMessAlertTarifLocLiee.Size = New System.Drawing.Size(423, 85)
        Me.lblMessAlertTarifLocLiee.TabIndex = 60
        Me.lblMessAlertTarifLocLiee.Text = resources.GetString("lblMessAlertTarifLocLiee.Text")
        '
        'CtrlLabelMonnaie3
        '
        Me.CtrlLabelMonnaie3.AppContext = Nothing
        Me.CtrlLabelMonnaie3.AutoSize = True
        Me.CtrlLabelMonnaie3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelMonnaie3.Location = New System.Drawing.Point(390, 49)
        Me.CtrlLabelMonnaie3.Name = "CtrlLabelMonnaie3"
        Me.CtrlLabelMonnaie3.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelMonnaie3.TabIndex = 19
        '
        'TxtTotalPredefiniJournalier
        '
        Me.TxtTotalPredefiniJournalier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalPredefiniJournalier.Location = New System.Drawing.Point(286, 44)
        Me.TxtTotalPredefiniJournalier.MaxLength = 10
        Me.TxtTotalPredefiniJournalier.Name = "TxtTotalPredefiniJournalier"
        Me.TxtTotalPredefiniJournalier.Size = New System.Drawing.Size(98, 20)
        Me.TxtTotalPredefiniJournalier.TabIndex = 18
        '
        'RadioTotalFixeJournalier
        '
        Me.RadioTotalFixeJournalier.AutoSize = True
        Me.RadioTotalFixeJournalier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTotalFixeJournalier.Location = New System.Drawing.Point(26, 45)
        Me.RadioTotalFixeJournalier.Name = "RadioTotalFixeJournalier"
        Me.RadioTotalFixeJournalier.Size = New System.Drawing.Size(258, 17)
        Me.RadioTotalFixeJournalier.TabIndex = 17
        Me.RadioTotalFixeJournalier.Text = "Forfait HT Journalier (réduction client non incluse)"
        Me.ToolTip1.SetToolTip(Me.RadioTotalFixeJournalier, "Forfait journalier, ne tient pas compte du nombre d'éléments loués. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La formul" &
        "e de calcul sera [nombre jour * forfait] ")
        Me.RadioTotalFixeJournalier.UseVisualStyleBackColor = True
        '
        'RadioTotalCalculer
        '
        Me.RadioTotalCalculer.AutoSize = True
        Me.RadioTotalCalculer.Checked = True
        Me.RadioTotalCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTotalCalculer.Location = New System.Drawing.Point(26, 69)
        Me.RadioTotalCalculer.Name = "RadioTotalCalculer"
        Me.RadioTotalCalculer.Size = New System.Drawing.Size(213, 17)
        Me.RadioTotalCalculer.TabIndex = 2
        Me.RadioTotalCalculer.TabStop = True
        Me.RadioTotalCalculer.Text = "Total HT calculé (Tarif de base x durée)"
        Me.RadioTotalCalculer.UseVisualStyleBackColor = True
        '
        'RadioTotalFixe
        '
        Me.RadioTotalFixe.AutoSize = True
        Me.RadioTotalFixe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTotalFixe.Location = New System.Drawing.Point(26, 19)
        Me.RadioTotalFixe.Name = "RadioTotalFixe"
        Me.RadioTotalFixe.Size = New System.Drawing.Size(232, 17)
        Me.RadioTotalFixe.TabIndex = 0
        Me.RadioTotalFixe.Text = "Forfait HT Fixe (réduction client non incluse)"
        Me.ToolTip1.SetToolTip(Me.RadioTotalFixe, "Forfait total, ne tient ni compte du nombre d'éléments loués ni de la durée" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "La formu" &
        "le de calcul sera [1 * forfait] ")
        Me.RadioTotalFixe.UseVisualStyleBackColor = True
        '
        'TxtTotalPredefini
        '
        Me.TxtTotalPredefini.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalPredefini.Location = New System.Drawing.Point(286, 18)
        Me.TxtTotalPredefini.MaxLength = 10
        Me.TxtTotalPredefini.Name = "TxtTotalPredefini"
        Me.TxtTotalPredefini.Size = New System.Drawing.Size(98, 20)
        Me.TxtTotalPredefini.TabIndex = 1
        '
        'CtrlLabelMonnaie2
        '
        Me.CtrlLabelMonnaie2.AppContext = Nothing
        Me.CtrlLabelMonnaie2.AutoSize = True
        Me.CtrlLabelMonnaie2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLabelMonnaie2.Location = New System.Drawing.Point(390, 23)
        Me.CtrlLabelMonnaie2.Name = "CtrlLabelMonnaie2"
        Me.CtrlLabelMonnaie2.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelMonnaie2.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Type tarif"
        '
        'CboFrequenceTarification1
        '
        Me.CboFrequenceTarification1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFrequenceTarification1.Location = New System.Drawing.Point(135, 41)
        Me.CboFrequenceTarification1.Name = "CboFrequenceTarification1"
        Me.CboFrequenceTarification1.ShowElementAucun = True
        Me.CboFrequenceTarification1.Size = New System.Drawing.Size(188, 23)
        Me.CboFrequenceTarification1.TabIndex = 3
        '
        'CboTypeTarif1
        '
        Me.CboTypeTarif1.AppContext = Nothing
        Me.CboTypeTarif1.Location = New System.Drawing.Point(136, 70)
        Me.CboTypeTarif1.Name = "CboTypeTarif1"
        Me.CboTypeTarif1.ShowElementAucun = True
        Me.CboTypeTarif1.Size = New System.Drawing.Size(69, 23)
        Me.CboTypeTarif1.TabIndex = 25
        '
        'ChkApplicAssurance
        '
        Me.ChkApplicAssurance.AutoSize = True
        Me.ChkApplicAssurance.Checked = True
        Me.ChkApplicAssurance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkApplicAssurance.Location = New System.Drawing.Point(25, 164)
        Me.ChkApplicAssurance.Name = "ChkApplicAssurance"
        Me.ChkApplicAssurance.Size = New System.Drawing.Size(167, 17)
        Me.ChkApplicAssurance.TabIndex = 26
        Me.ChkApplicAssurance.Text = "Appliquer Assurance Location"
        Me.ChkApplicAssurance.UseVisualStyleBackColor = True
        '
        'CtrlTarificationLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ChkApplicAssurance)
        Me.Controls.Add(Me.CboTypeTarif1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboFrequenceTarification1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtIdTarification)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRermarque)
        Me.Controls.Add(Me.lblIdTarification)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.LblReduc)
        Me.Controls.Add(Me.txtTauxTVA)
        Me.Controls.Add(Me.lblTva)
        Me.Controls.Add(Me.txtpourcentageReduc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBoxTarifBase)
        Me.MinimumSize = New System.Drawing.Size(478, 300)
        Me.Name = "CtrlTarificationLocation"
        Me.Size = New System.Drawing.Size(813, 300)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxTarifBase.ResumeLayout(False)
        Me.GroupBoxTarifBase.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblIdTarification As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents LblReduc As Label
    Friend WithEvents lblTva As Label
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents lblRermarque As Label
    Public WithEvents txtIdTarification As TextBox
    Friend WithEvents txtTauxTVA As TextBox
    Friend WithEvents txtMontantBase As TextBox
    Friend WithEvents txtpourcentageReduc As TextBox
    Friend WithEvents txtRemarque As TextBox
    Friend WithEvents GroupBoxTarifBase As GroupBox
    Friend WithEvents RadioTarifBaseUnique As RadioButton
    Friend WithEvents RadioTarifBaseByItem As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents CtrlLabelMonnaie1 As CtrlLabelUniteMonnaie
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioTotalCalculer As RadioButton
    Friend WithEvents RadioTotalFixe As RadioButton
    Friend WithEvents TxtTotalPredefini As TextBox
    Friend WithEvents CtrlLabelMonnaie2 As CtrlLabelUniteMonnaie
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CboFrequenceTarification1 As CboFrequenceTarification
    Friend WithEvents Label2 As Label
    Friend WithEvents CboTypeTarif1 As CboTypeTarif
    Friend WithEvents CtrlLabelMonnaie3 As CtrlLabelUniteMonnaie
    Friend WithEvents TxtTotalPredefiniJournalier As TextBox
    Friend WithEvents RadioTotalFixeJournalier As RadioButton
    Friend WithEvents ChkApplicAssurance As CheckBox
    Friend WithEvents lblMessAlertTarifLocLiee As Label
    Friend WithEvents RadioTotalLLD As RadioButton
End Class
