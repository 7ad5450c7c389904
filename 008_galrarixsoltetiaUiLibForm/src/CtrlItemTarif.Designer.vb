<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlItemTarif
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTarifDemiH = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtTarifTrimestre = New System.Windows.Forms.TextBox()
        Me.txtTarifMois = New System.Windows.Forms.TextBox()
        Me.txtTarifAnnee = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtTarifSemaine = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtTarif3J = New System.Windows.Forms.TextBox()
        Me.txtTarifDemiJ = New System.Windows.Forms.TextBox()
        Me.txtTarifH = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtTarifJ = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTarif5J = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiH)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.txtTarifTrimestre)
        Me.GroupBox1.Controls.Add(Me.txtTarifMois)
        Me.GroupBox1.Controls.Add(Me.txtTarifAnnee)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.txtTarifSemaine)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txtTarif3J)
        Me.GroupBox1.Controls.Add(Me.txtTarifDemiJ)
        Me.GroupBox1.Controls.Add(Me.txtTarifH)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.TxtTarifJ)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TxtTarif5J)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 156)
        Me.GroupBox1.TabIndex = 113
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tarifs location"
        '
        'txtTarifDemiH
        '
        Me.txtTarifDemiH.Location = New System.Drawing.Point(70, 18)
        Me.txtTarifDemiH.MaxLength = 11
        Me.txtTarifDemiH.Name = "txtTarifDemiH"
        Me.txtTarifDemiH.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifDemiH.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiH, "Renseigner ici le tarif pour 1/2 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de 1/2 heure contenue dans la période de loca" &
        "tion pour établir la facture.")
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(16, 23)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(45, 12)
        Me.Label41.TabIndex = 124
        Me.Label41.Text = "1/2 Heure"
        '
        'txtTarifTrimestre
        '
        Me.txtTarifTrimestre.Location = New System.Drawing.Point(235, 96)
        Me.txtTarifTrimestre.MaxLength = 11
        Me.txtTarifTrimestre.Name = "txtTarifTrimestre"
        Me.txtTarifTrimestre.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifTrimestre.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTarifTrimestre, "Renseigner ici le tarif pour 3 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de pé" &
        "riode de 3 mois contenue dans la période de location pour établir la facture.")
        '
        'txtTarifMois
        '
        Me.txtTarifMois.Location = New System.Drawing.Point(235, 70)
        Me.txtTarifMois.MaxLength = 11
        Me.txtTarifMois.Name = "txtTarifMois"
        Me.txtTarifMois.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifMois.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtTarifMois, "Renseigner ici le tarif pour un 1 mois de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de m" &
        "ois contenu dans la période de location pour établir la facture. ")
        '
        'txtTarifAnnee
        '
        Me.txtTarifAnnee.Location = New System.Drawing.Point(235, 122)
        Me.txtTarifAnnee.MaxLength = 11
        Me.txtTarifAnnee.Name = "txtTarifAnnee"
        Me.txtTarifAnnee.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifAnnee.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtTarifAnnee, "Renseigner ici le tarif pour une année de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'a" &
        "nnée contenue dans la période de location pour établir la facture.")
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(185, 99)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(44, 12)
        Me.Label40.TabIndex = 120
        Me.Label40.Text = "Trimestre"
        '
        'txtTarifSemaine
        '
        Me.txtTarifSemaine.Location = New System.Drawing.Point(235, 44)
        Me.txtTarifSemaine.MaxLength = 11
        Me.txtTarifSemaine.Name = "txtTarifSemaine"
        Me.txtTarifSemaine.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifSemaine.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtTarifSemaine, "Renseigner ici le tarif pour une période de 7 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera" &
        " le nombre de période de 7 jours contenue dans la période de location pour établi" &
        "r la facture.")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(185, 125)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(32, 12)
        Me.Label39.TabIndex = 118
        Me.Label39.Text = "Année"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(185, 73)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(26, 12)
        Me.Label36.TabIndex = 117
        Me.Label36.Text = "Mois"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(185, 47)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(41, 12)
        Me.Label35.TabIndex = 116
        Me.Label35.Text = "Semaine"
        '
        'txtTarif3J
        '
        Me.txtTarif3J.Location = New System.Drawing.Point(70, 122)
        Me.txtTarif3J.MaxLength = 11
        Me.txtTarif3J.Name = "txtTarif3J"
        Me.txtTarif3J.Size = New System.Drawing.Size(91, 20)
        Me.txtTarif3J.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtTarif3J, "Renseigner ici le tarif pour une période de 3 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel compt" &
        "era le nombre de période de 3 jours contenue dans la période de location pour éta" &
        "blir la facture.")
        '
        'txtTarifDemiJ
        '
        Me.txtTarifDemiJ.Location = New System.Drawing.Point(70, 70)
        Me.txtTarifDemiJ.MaxLength = 11
        Me.txtTarifDemiJ.Name = "txtTarifDemiJ"
        Me.txtTarifDemiJ.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifDemiJ.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTarifDemiJ, "Renseigner ici le tarif pour 1/2 journée de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nomb" &
        "re de 1/2 journée contenue dans la période de location pour établir la facture.")
        '
        'txtTarifH
        '
        Me.txtTarifH.Location = New System.Drawing.Point(70, 44)
        Me.txtTarifH.MaxLength = 11
        Me.txtTarifH.Name = "txtTarifH"
        Me.txtTarifH.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifH.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtTarifH, "Renseigner ici le tarif pour 1 heure de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre d'" &
        "heure contenue dans la période de location pour établir la facture.")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(16, 73)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(38, 12)
        Me.Label34.TabIndex = 113
        Me.Label34.Text = "1/2 Jour"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(16, 125)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(32, 12)
        Me.Label37.TabIndex = 106
        Me.Label37.Text = "3 jours"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(16, 47)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(30, 12)
        Me.Label38.TabIndex = 115
        Me.Label38.Text = "Heure"
        '
        'TxtTarifJ
        '
        Me.TxtTarifJ.Location = New System.Drawing.Point(70, 96)
        Me.TxtTarifJ.MaxLength = 11
        Me.TxtTarifJ.Name = "TxtTarifJ"
        Me.TxtTarifJ.Size = New System.Drawing.Size(91, 20)
        Me.TxtTarifJ.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtTarifJ, "Renseigner ici le tarif pour 1 jour de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel comptera le nombre de " &
        "jour contenu dans la période de location pour établir la facture.")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 12)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Jour"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(185, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 12)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "5 jours"
        '
        'TxtTarif5J
        '
        Me.TxtTarif5J.Location = New System.Drawing.Point(235, 16)
        Me.TxtTarif5J.MaxLength = 11
        Me.TxtTarif5J.Name = "TxtTarif5J"
        Me.TxtTarif5J.Size = New System.Drawing.Size(91, 20)
        Me.TxtTarif5J.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TxtTarif5J, "Renseigner ici le tarif pour une période de 5 jours de location. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Le logiciel compt" &
        "era le nombre de période de 5 jours contenue dans la période de location pour éta" &
        "blir la facture.")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'CtrlItemTarif
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximumSize = New System.Drawing.Size(367, 156)
        Me.MinimumSize = New System.Drawing.Size(367, 156)
        Me.Name = "CtrlItemTarif"
        Me.Size = New System.Drawing.Size(367, 156)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTarifDemiH As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtTarifTrimestre As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifMois As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifAnnee As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtTarifSemaine As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtTarif3J As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifDemiJ As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifH As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtTarifJ As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtTarif5J As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
