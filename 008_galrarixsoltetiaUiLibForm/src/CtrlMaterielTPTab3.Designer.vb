<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMaterielTPTab3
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtOptionAchat = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNbLoyer = New System.Windows.Forms.TextBox()
        Me.txtLoyerSuivant = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt1erLoyer = New System.Windows.Forms.TextBox()
        Me.GroupBoxVente = New System.Windows.Forms.GroupBox()
        Me.DTP_DateDispoVente = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.txtTarifVenteMini = New System.Windows.Forms.TextBox()
        Me.txtTarifVenteConseil = New System.Windows.Forms.TextBox()
        Me.txtTarifAchat = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtRemarqueVente = New System.Windows.Forms.TextBox()
        Me.TxtAccessoireFourniVente = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CtrlItemTarif1 = New galrarix.soltetia.UiLibForm.CtrlItemTarifMulti()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxVente.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBoxVente)
        Me.GroupBox1.Controls.Add(Me.CtrlItemTarif1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(900, 500)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tarifications à appliquer"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox2.Controls.Add(Me.txtOptionAchat)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtNbLoyer)
        Me.GroupBox2.Controls.Add(Me.txtLoyerSuivant)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txt1erLoyer)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(427, 44)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(455, 82)
        Me.GroupBox2.TabIndex = 349
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LLD / LOA"
        '
        'txtOptionAchat
        '
        Me.txtOptionAchat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptionAchat.Location = New System.Drawing.Point(290, 23)
        Me.txtOptionAchat.MaxLength = 11
        Me.txtOptionAchat.Name = "txtOptionAchat"
        Me.txtOptionAchat.Size = New System.Drawing.Size(72, 20)
        Me.txtOptionAchat.TabIndex = 354
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(209, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 353
        Me.Label5.Text = "Option d'achat"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 350
        Me.Label3.Text = "Nb loyer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(20, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 349
        Me.Label6.Text = "Loyers suivants"
        '
        'txtNbLoyer
        '
        Me.txtNbLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbLoyer.Location = New System.Drawing.Point(290, 49)
        Me.txtNbLoyer.MaxLength = 11
        Me.txtNbLoyer.Name = "txtNbLoyer"
        Me.txtNbLoyer.Size = New System.Drawing.Size(72, 20)
        Me.txtNbLoyer.TabIndex = 348
        '
        'txtLoyerSuivant
        '
        Me.txtLoyerSuivant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoyerSuivant.Location = New System.Drawing.Point(106, 49)
        Me.txtLoyerSuivant.MaxLength = 11
        Me.txtLoyerSuivant.Name = "txtLoyerSuivant"
        Me.txtLoyerSuivant.Size = New System.Drawing.Size(75, 20)
        Me.txtLoyerSuivant.TabIndex = 347
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(19, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 346
        Me.Label7.Text = "1er loyer + Frais"
        '
        'txt1erLoyer
        '
        Me.txt1erLoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1erLoyer.Location = New System.Drawing.Point(106, 23)
        Me.txt1erLoyer.MaxLength = 11
        Me.txt1erLoyer.Name = "txt1erLoyer"
        Me.txt1erLoyer.Size = New System.Drawing.Size(75, 20)
        Me.txt1erLoyer.TabIndex = 345
        '
        'GroupBoxVente
        '
        Me.GroupBoxVente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVente.Controls.Add(Me.DTP_DateDispoVente)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifVenteMini)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifVenteConseil)
        Me.GroupBoxVente.Controls.Add(Me.txtTarifAchat)
        Me.GroupBoxVente.Controls.Add(Me.Label1)
        Me.GroupBoxVente.Controls.Add(Me.TxtRemarqueVente)
        Me.GroupBoxVente.Controls.Add(Me.TxtAccessoireFourniVente)
        Me.GroupBoxVente.Controls.Add(Me.Label24)
        Me.GroupBoxVente.Controls.Add(Me.Label25)
        Me.GroupBoxVente.Controls.Add(Me.Label23)
        Me.GroupBoxVente.Controls.Add(Me.Label27)
        Me.GroupBoxVente.Controls.Add(Me.Label26)
        Me.GroupBoxVente.Location = New System.Drawing.Point(427, 153)
        Me.GroupBoxVente.Name = "GroupBoxVente"
        Me.GroupBoxVente.Size = New System.Drawing.Size(455, 262)
        Me.GroupBoxVente.TabIndex = 344
        Me.GroupBoxVente.TabStop = False
        Me.GroupBoxVente.Text = "Informations en cas de revente"
        '
        'DTP_DateDispoVente
        '
        Me.DTP_DateDispoVente.DTP_DateWidth = 0
        Me.DTP_DateDispoVente.DTP_TimeWidth = 0
        Me.DTP_DateDispoVente.Location = New System.Drawing.Point(263, 53)
        Me.DTP_DateDispoVente.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_DateDispoVente.ModeDateSeule = False
        Me.DTP_DateDispoVente.ModeHeureSeul = False
        Me.DTP_DateDispoVente.Name = "DTP_DateDispoVente"
        Me.DTP_DateDispoVente.ShowUpDownDate = False
        Me.DTP_DateDispoVente.ShowUpDownTime = True
        Me.DTP_DateDispoVente.Size = New System.Drawing.Size(121, 22)
        Me.DTP_DateDispoVente.TabIndex = 3
        Me.DTP_DateDispoVente.TypeFormatDate = Nothing
        Me.DTP_DateDispoVente.TypeFormatTime = Nothing
        '
        'txtTarifVenteMini
        '
        Me.txtTarifVenteMini.Location = New System.Drawing.Point(122, 81)
        Me.txtTarifVenteMini.MaxLength = 11
        Me.txtTarifVenteMini.Name = "txtTarifVenteMini"
        Me.txtTarifVenteMini.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifVenteMini.TabIndex = 2
        '
        'txtTarifVenteConseil
        '
        Me.txtTarifVenteConseil.Location = New System.Drawing.Point(122, 55)
        Me.txtTarifVenteConseil.MaxLength = 11
        Me.txtTarifVenteConseil.Name = "txtTarifVenteConseil"
        Me.txtTarifVenteConseil.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifVenteConseil.TabIndex = 1
        '
        'txtTarifAchat
        '
        Me.txtTarifAchat.Location = New System.Drawing.Point(122, 30)
        Me.txtTarifAchat.MaxLength = 11
        Me.txtTarifAchat.Name = "txtTarifAchat"
        Me.txtTarifAchat.Size = New System.Drawing.Size(91, 20)
        Me.txtTarifAchat.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "Remarque vente"
        '
        'TxtRemarqueVente
        '
        Me.TxtRemarqueVente.Location = New System.Drawing.Point(33, 192)
        Me.TxtRemarqueVente.MaxLength = 4000
        Me.TxtRemarqueVente.Multiline = True
        Me.TxtRemarqueVente.Name = "TxtRemarqueVente"
        Me.TxtRemarqueVente.Size = New System.Drawing.Size(405, 55)
        Me.TxtRemarqueVente.TabIndex = 5
        '
        'TxtAccessoireFourniVente
        '
        Me.TxtAccessoireFourniVente.Location = New System.Drawing.Point(33, 131)
        Me.TxtAccessoireFourniVente.MaxLength = 4000
        Me.TxtAccessoireFourniVente.Multiline = True
        Me.TxtAccessoireFourniVente.Name = "TxtAccessoireFourniVente"
        Me.TxtAccessoireFourniVente.Size = New System.Drawing.Size(405, 42)
        Me.TxtAccessoireFourniVente.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(102, 13)
        Me.Label24.TabIndex = 82
        Me.Label24.Text = "Tarif vente conseillé"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(14, 36)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 83
        Me.Label25.Text = "Tarif achat"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(14, 83)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(79, 13)
        Me.Label23.TabIndex = 81
        Me.Label23.Text = "Tarif vente mini"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 115)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(180, 13)
        Me.Label27.TabIndex = 85
        Me.Label27.Text = "Accessoires complémentaires fournis"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(260, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 13)
        Me.Label26.TabIndex = 84
        Me.Label26.Text = "Date Disponibilité"
        '
        'CtrlItemTarif1
        '
        Me.CtrlItemTarif1.AppContext = Nothing
        Me.CtrlItemTarif1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CtrlItemTarif1.Location = New System.Drawing.Point(31, 44)
        Me.CtrlItemTarif1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CtrlItemTarif1.MaximumSize = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.MinimumSize = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.Name = "CtrlItemTarif1"
        Me.CtrlItemTarif1.Size = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.TabIndex = 0
        Me.CtrlItemTarif1.VPro = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlMaterielTPTab3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlMaterielTPTab3"
        Me.Size = New System.Drawing.Size(900, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxVente.ResumeLayout(False)
        Me.GroupBoxVente.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlItemTarif1 As galrarix.soltetia.UiLibForm.CtrlItemTarifMulti
    Friend WithEvents GroupBoxVente As System.Windows.Forms.GroupBox
    Friend WithEvents txtTarifVenteMini As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifVenteConseil As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifAchat As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarqueVente As System.Windows.Forms.TextBox
    Friend WithEvents TxtAccessoireFourniVente As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DTP_DateDispoVente As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOptionAchat As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNbLoyer As System.Windows.Forms.TextBox
    Friend WithEvents txtLoyerSuivant As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt1erLoyer As System.Windows.Forms.TextBox

End Class
