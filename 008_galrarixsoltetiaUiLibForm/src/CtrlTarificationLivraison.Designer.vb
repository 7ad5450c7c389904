<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlTarificationLivraison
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlTarificationLivraison))
        Me.lblIdTarification = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtIdTarification = New System.Windows.Forms.TextBox
        Me.lblTarifBase = New System.Windows.Forms.Label
        Me.txtTauxTVA = New System.Windows.Forms.TextBox
        Me.txtTarifBase = New System.Windows.Forms.TextBox
        Me.txtpourcentageReduc = New System.Windows.Forms.TextBox
        Me.txtTotalFixe = New System.Windows.Forms.TextBox
        Me.lblPourcentReduc = New System.Windows.Forms.Label
        Me.lblPourcentTva = New System.Windows.Forms.Label
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblRermarque = New System.Windows.Forms.Label
        Me.txtRemarque = New System.Windows.Forms.TextBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.txtFormule = New System.Windows.Forms.TextBox
        Me.btRadioTotalFixe = New System.Windows.Forms.RadioButton
        Me.btRadioTotalCalculer = New System.Windows.Forms.RadioButton
        Me.txtPrixKm = New System.Windows.Forms.TextBox
        Me.lblPrixKm = New System.Windows.Forms.Label
        Me.lblDistance = New System.Windows.Forms.Label
        Me.txtDistance = New System.Windows.Forms.TextBox
        Me.lblUnitekm = New System.Windows.Forms.Label
        Me.GroupBoxTotal = New System.Windows.Forms.GroupBox
        Me.lblMessAlertTarifLocLiee = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioTarifParItem = New System.Windows.Forms.RadioButton
        Me.RadioTarifGlobal = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboNbTrajetLivr = New galrarix.soltetia.UiLibForm.CboSimpleInteger
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxTotal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblIdTarification
        '
        Me.lblIdTarification.AutoSize = True
        Me.lblIdTarification.Location = New System.Drawing.Point(25, 22)
        Me.lblIdTarification.Name = "lblIdTarification"
        Me.lblIdTarification.Size = New System.Drawing.Size(84, 15)
        Me.lblIdTarification.TabIndex = 0
        Me.lblIdTarification.Text = "N° Tarification"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Réduction Client"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Taux TVA"
        '
        'txtIdTarification
        '
        Me.txtIdTarification.Location = New System.Drawing.Point(147, 19)
        Me.txtIdTarification.MaxLength = 10
        Me.txtIdTarification.Name = "txtIdTarification"
        Me.txtIdTarification.ReadOnly = True
        Me.txtIdTarification.Size = New System.Drawing.Size(68, 20)
        Me.txtIdTarification.TabIndex = 5
        '
        'lblTarifBase
        '
        Me.lblTarifBase.AutoSize = True
        Me.lblTarifBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarifBase.Location = New System.Drawing.Point(16, 62)
        Me.lblTarifBase.Name = "lblTarifBase"
        Me.lblTarifBase.Size = New System.Drawing.Size(105, 16)
        Me.lblTarifBase.TabIndex = 7
        Me.lblTarifBase.Text = "Tarif Base HT"
        '
        'txtTauxTVA
        '
        Me.txtTauxTVA.Location = New System.Drawing.Point(151, 177)
        Me.txtTauxTVA.MaxLength = 10
        Me.txtTauxTVA.Name = "txtTauxTVA"
        Me.txtTauxTVA.Size = New System.Drawing.Size(69, 20)
        Me.txtTauxTVA.TabIndex = 1
        Me.txtTauxTVA.Text = "20,00"
        '
        'txtTarifBase
        '
        Me.txtTarifBase.Enabled = False
        Me.txtTarifBase.Location = New System.Drawing.Point(152, 58)
        Me.txtTarifBase.MaxLength = 10
        Me.txtTarifBase.Name = "txtTarifBase"
        Me.txtTarifBase.Size = New System.Drawing.Size(68, 20)
        Me.txtTarifBase.TabIndex = 0
        '
        'txtpourcentageReduc
        '
        Me.txtpourcentageReduc.Location = New System.Drawing.Point(152, 147)
        Me.txtpourcentageReduc.MaxLength = 10
        Me.txtpourcentageReduc.Name = "txtpourcentageReduc"
        Me.txtpourcentageReduc.Size = New System.Drawing.Size(67, 20)
        Me.txtpourcentageReduc.TabIndex = 2
        '
        'txtTotalFixe
        '
        Me.txtTotalFixe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalFixe.Location = New System.Drawing.Point(150, 21)
        Me.txtTotalFixe.MaxLength = 10
        Me.txtTotalFixe.Name = "txtTotalFixe"
        Me.txtTotalFixe.Size = New System.Drawing.Size(93, 21)
        Me.txtTotalFixe.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtTotalFixe, "Le tarif de base, le prix par km et la distance ne seront pas pris en compte")
        '
        'lblPourcentReduc
        '
        Me.lblPourcentReduc.AutoSize = True
        Me.lblPourcentReduc.Location = New System.Drawing.Point(226, 150)
        Me.lblPourcentReduc.Name = "lblPourcentReduc"
        Me.lblPourcentReduc.Size = New System.Drawing.Size(18, 15)
        Me.lblPourcentReduc.TabIndex = 17
        Me.lblPourcentReduc.Text = "%"
        '
        'lblPourcentTva
        '
        Me.lblPourcentTva.AutoSize = True
        Me.lblPourcentTva.Location = New System.Drawing.Point(226, 183)
        Me.lblPourcentTva.Name = "lblPourcentTva"
        Me.lblPourcentTva.Size = New System.Drawing.Size(18, 15)
        Me.lblPourcentTva.TabIndex = 18
        Me.lblPourcentTva.Text = "%"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblRermarque
        '
        Me.lblRermarque.AutoSize = True
        Me.lblRermarque.Location = New System.Drawing.Point(16, 240)
        Me.lblRermarque.Name = "lblRermarque"
        Me.lblRermarque.Size = New System.Drawing.Size(66, 15)
        Me.lblRermarque.TabIndex = 23
        Me.lblRermarque.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(152, 237)
        Me.txtRemarque.MaxLength = 1000
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(628, 51)
        Me.txtRemarque.TabIndex = 4
        '
        'txtFormule
        '
        Me.txtFormule.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormule.Location = New System.Drawing.Point(31, 69)
        Me.txtFormule.MaxLength = 10
        Me.txtFormule.Multiline = True
        Me.txtFormule.Name = "txtFormule"
        Me.txtFormule.ReadOnly = True
        Me.txtFormule.Size = New System.Drawing.Size(252, 41)
        Me.txtFormule.TabIndex = 26
        Me.txtFormule.Text = "[TarifBaseHT] + " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "([PrixParKM] * [DistanceKM])"
        '
        'btRadioTotalFixe
        '
        Me.btRadioTotalFixe.AutoSize = True
        Me.btRadioTotalFixe.Checked = True
        Me.btRadioTotalFixe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRadioTotalFixe.Location = New System.Drawing.Point(31, 21)
        Me.btRadioTotalFixe.Name = "btRadioTotalFixe"
        Me.btRadioTotalFixe.Size = New System.Drawing.Size(113, 20)
        Me.btRadioTotalFixe.TabIndex = 28
        Me.btRadioTotalFixe.TabStop = True
        Me.btRadioTotalFixe.Text = "Forfait HT Fixe"
        Me.btRadioTotalFixe.UseVisualStyleBackColor = True
        '
        'btRadioTotalCalculer
        '
        Me.btRadioTotalCalculer.AutoSize = True
        Me.btRadioTotalCalculer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRadioTotalCalculer.Location = New System.Drawing.Point(31, 47)
        Me.btRadioTotalCalculer.Name = "btRadioTotalCalculer"
        Me.btRadioTotalCalculer.Size = New System.Drawing.Size(141, 20)
        Me.btRadioTotalCalculer.TabIndex = 29
        Me.btRadioTotalCalculer.Text = "Calculé par formule"
        Me.btRadioTotalCalculer.UseVisualStyleBackColor = True
        '
        'txtPrixKm
        '
        Me.txtPrixKm.Enabled = False
        Me.txtPrixKm.Location = New System.Drawing.Point(151, 89)
        Me.txtPrixKm.MaxLength = 10
        Me.txtPrixKm.Name = "txtPrixKm"
        Me.txtPrixKm.Size = New System.Drawing.Size(68, 20)
        Me.txtPrixKm.TabIndex = 32
        '
        'lblPrixKm
        '
        Me.lblPrixKm.AutoSize = True
        Me.lblPrixKm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrixKm.Location = New System.Drawing.Point(16, 90)
        Me.lblPrixKm.Name = "lblPrixKm"
        Me.lblPrixKm.Size = New System.Drawing.Size(86, 16)
        Me.lblPrixKm.TabIndex = 33
        Me.lblPrixKm.Text = "Prix par Km"
        '
        'lblDistance
        '
        Me.lblDistance.AutoSize = True
        Me.lblDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistance.Location = New System.Drawing.Point(16, 118)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(69, 16)
        Me.lblDistance.TabIndex = 34
        Me.lblDistance.Text = "Distance"
        '
        'txtDistance
        '
        Me.txtDistance.Enabled = False
        Me.txtDistance.Location = New System.Drawing.Point(151, 117)
        Me.txtDistance.MaxLength = 10
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.Size = New System.Drawing.Size(68, 20)
        Me.txtDistance.TabIndex = 35
        '
        'lblUnitekm
        '
        Me.lblUnitekm.AutoSize = True
        Me.lblUnitekm.Enabled = False
        Me.lblUnitekm.Location = New System.Drawing.Point(226, 120)
        Me.lblUnitekm.Name = "lblUnitekm"
        Me.lblUnitekm.Size = New System.Drawing.Size(26, 15)
        Me.lblUnitekm.TabIndex = 37
        Me.lblUnitekm.Text = "Km"
        '
        'GroupBoxTotal
        '
        Me.GroupBoxTotal.Controls.Add(Me.lblMessAlertTarifLocLiee)
        Me.GroupBoxTotal.Controls.Add(Me.txtFormule)
        Me.GroupBoxTotal.Controls.Add(Me.btRadioTotalCalculer)
        Me.GroupBoxTotal.Controls.Add(Me.btRadioTotalFixe)
        Me.GroupBoxTotal.Controls.Add(Me.txtTotalFixe)
        Me.GroupBoxTotal.Controls.Add(Me.GroupBox1)
        Me.GroupBoxTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxTotal.Location = New System.Drawing.Point(254, 19)
        Me.GroupBoxTotal.Name = "GroupBoxTotal"
        Me.GroupBoxTotal.Size = New System.Drawing.Size(537, 212)
        Me.GroupBoxTotal.TabIndex = 39
        Me.GroupBoxTotal.TabStop = False
        Me.GroupBoxTotal.Text = "Total"
        '
        'lblMessAlertTarifLocLiee
        '
        Me.lblMessAlertTarifLocLiee.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessAlertTarifLocLiee.BackColor = System.Drawing.Color.White
        Me.lblMessAlertTarifLocLiee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessAlertTarifLocLiee.ForeColor = System.Drawing.Color.Teal
        Me.lblMessAlertTarifLocLiee.Location = New System.Drawing.Point(295, 16)
        Me.lblMessAlertTarifLocLiee.Name = "lblMessAlertTarifLocLiee"
        Me.lblMessAlertTarifLocLiee.Size = New System.Drawing.Size(231, 185)
        Me.lblMessAlertTarifLocLiee.TabIndex = 61
        Me.lblMessAlertTarifLocLiee.Text = resources.GetString("lblMessAlertTarifLocLiee.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioTarifParItem)
        Me.GroupBox1.Controls.Add(Me.RadioTarifGlobal)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 126)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 75)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Le total s'applique"
        '
        'RadioTarifParItem
        '
        Me.RadioTarifParItem.AutoSize = True
        Me.RadioTarifParItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTarifParItem.Location = New System.Drawing.Point(31, 24)
        Me.RadioTarifParItem.Name = "RadioTarifParItem"
        Me.RadioTarifParItem.Size = New System.Drawing.Size(208, 20)
        Me.RadioTarifParItem.TabIndex = 40
        Me.RadioTarifParItem.TabStop = True
        Me.RadioTarifParItem.Text = "A chacun des éléments à livrer"
        Me.RadioTarifParItem.UseVisualStyleBackColor = True
        '
        'RadioTarifGlobal
        '
        Me.RadioTarifGlobal.AutoSize = True
        Me.RadioTarifGlobal.Checked = True
        Me.RadioTarifGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioTarifGlobal.Location = New System.Drawing.Point(31, 47)
        Me.RadioTarifGlobal.Name = "RadioTarifGlobal"
        Me.RadioTarifGlobal.Size = New System.Drawing.Size(231, 20)
        Me.RadioTarifGlobal.TabIndex = 41
        Me.RadioTarifGlobal.TabStop = True
        Me.RadioTarifGlobal.Text = "A la globalité des éléments à livrer"
        Me.RadioTarifGlobal.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Trajet à facturer"
        '
        'CboNbTrajetLivr
        '
        Me.CboNbTrajetLivr.ListNombreAAfficher = Nothing
        Me.CboNbTrajetLivr.Location = New System.Drawing.Point(152, 207)
        Me.CboNbTrajetLivr.Margin = New System.Windows.Forms.Padding(4)
        Me.CboNbTrajetLivr.Name = "CboNbTrajetLivr"
        Me.CboNbTrajetLivr.SelectedNombre = 0
        Me.CboNbTrajetLivr.Size = New System.Drawing.Size(68, 22)
        Me.CboNbTrajetLivr.TabIndex = 41
        '
        'CtrlTarificationLivraison
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.CboNbTrajetLivr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblUnitekm)
        Me.Controls.Add(Me.txtDistance)
        Me.Controls.Add(Me.lblDistance)
        Me.Controls.Add(Me.lblPrixKm)
        Me.Controls.Add(Me.txtPrixKm)
        Me.Controls.Add(Me.txtIdTarification)
        Me.Controls.Add(Me.lblRermarque)
        Me.Controls.Add(Me.lblIdTarification)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.lblTarifBase)
        Me.Controls.Add(Me.lblPourcentReduc)
        Me.Controls.Add(Me.txtTarifBase)
        Me.Controls.Add(Me.txtTauxTVA)
        Me.Controls.Add(Me.lblPourcentTva)
        Me.Controls.Add(Me.txtpourcentageReduc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBoxTotal)
        Me.MinimumSize = New System.Drawing.Size(362, 300)
        Me.Name = "CtrlTarificationLivraison"
        Me.Size = New System.Drawing.Size(794, 300)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxTotal.ResumeLayout(False)
        Me.GroupBoxTotal.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblIdTarification As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTarifBase As System.Windows.Forms.Label
    Friend WithEvents lblPourcentReduc As System.Windows.Forms.Label
    Friend WithEvents lblPourcentTva As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblRermarque As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents txtIdTarification As System.Windows.Forms.TextBox
    Friend WithEvents txtTauxTVA As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifBase As System.Windows.Forms.TextBox
    Friend WithEvents txtpourcentageReduc As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalFixe As System.Windows.Forms.TextBox
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents txtFormule As System.Windows.Forms.TextBox
    Friend WithEvents btRadioTotalCalculer As System.Windows.Forms.RadioButton
    Friend WithEvents btRadioTotalFixe As System.Windows.Forms.RadioButton
    Friend WithEvents lblDistance As System.Windows.Forms.Label
    Friend WithEvents lblPrixKm As System.Windows.Forms.Label
    Friend WithEvents txtPrixKm As System.Windows.Forms.TextBox
    Friend WithEvents txtDistance As System.Windows.Forms.TextBox
    Friend WithEvents lblUnitekm As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTotal As System.Windows.Forms.GroupBox
    Friend WithEvents RadioTarifGlobal As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTarifParItem As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboNbTrajetLivr As galrarix.soltetia.UiLibForm.CboSimpleInteger
    Friend WithEvents lblMessAlertTarifLocLiee As System.Windows.Forms.Label

End Class
