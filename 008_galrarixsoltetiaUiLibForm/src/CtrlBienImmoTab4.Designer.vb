<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlBienImmoTab4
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
        Me.GroupBoxAddress = New System.Windows.Forms.GroupBox()
        Me.txtNomLieu = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPorte = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEscalier = New System.Windows.Forms.TextBox()
        Me.txtEtage = New System.Windows.Forms.TextBox()
        Me.txtBatiment = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtVille = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCP = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAdresse1 = New System.Windows.Forms.TextBox()
        Me.txtTel1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtTel2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTel3 = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMail1 = New System.Windows.Forms.TextBox()
        Me.txtMail2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAdresse2 = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CboPays1 = New CboPays()
        Me.CboRegion1 = New CboRegion()
        Me.CboDepartement1 = New CboDepartement()
        Me.CtrlInfosGPS1 = New CtrlInfosGPS()
        Me.GroupBoxAddress.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxAddress
        '
        Me.GroupBoxAddress.Controls.Add(Me.Label18)
        Me.GroupBoxAddress.Controls.Add(Me.Label16)
        Me.GroupBoxAddress.Controls.Add(Me.txtNumero)
        Me.GroupBoxAddress.Controls.Add(Me.txtAdresse2)
        Me.GroupBoxAddress.Controls.Add(Me.Label10)
        Me.GroupBoxAddress.Controls.Add(Me.Label8)
        Me.GroupBoxAddress.Controls.Add(Me.txtMail2)
        Me.GroupBoxAddress.Controls.Add(Me.TxtMail1)
        Me.GroupBoxAddress.Controls.Add(Me.txtFax)
        Me.GroupBoxAddress.Controls.Add(Me.Label4)
        Me.GroupBoxAddress.Controls.Add(Me.txtTel3)
        Me.GroupBoxAddress.Controls.Add(Me.Label2)
        Me.GroupBoxAddress.Controls.Add(Me.txtTel2)
        Me.GroupBoxAddress.Controls.Add(Me.Label1)
        Me.GroupBoxAddress.Controls.Add(Me.txtTel1)
        Me.GroupBoxAddress.Controls.Add(Me.Label24)
        Me.GroupBoxAddress.Controls.Add(Me.txtNomLieu)
        Me.GroupBoxAddress.Controls.Add(Me.Label17)
        Me.GroupBoxAddress.Controls.Add(Me.CboPays1)
        Me.GroupBoxAddress.Controls.Add(Me.txtPorte)
        Me.GroupBoxAddress.Controls.Add(Me.Label15)
        Me.GroupBoxAddress.Controls.Add(Me.txtEscalier)
        Me.GroupBoxAddress.Controls.Add(Me.txtEtage)
        Me.GroupBoxAddress.Controls.Add(Me.txtBatiment)
        Me.GroupBoxAddress.Controls.Add(Me.Label14)
        Me.GroupBoxAddress.Controls.Add(Me.Label12)
        Me.GroupBoxAddress.Controls.Add(Me.Label11)
        Me.GroupBoxAddress.Controls.Add(Me.CboRegion1)
        Me.GroupBoxAddress.Controls.Add(Me.Label9)
        Me.GroupBoxAddress.Controls.Add(Me.CboDepartement1)
        Me.GroupBoxAddress.Controls.Add(Me.Label7)
        Me.GroupBoxAddress.Controls.Add(Me.Label6)
        Me.GroupBoxAddress.Controls.Add(Me.CtrlInfosGPS1)
        Me.GroupBoxAddress.Controls.Add(Me.txtVille)
        Me.GroupBoxAddress.Controls.Add(Me.Label3)
        Me.GroupBoxAddress.Controls.Add(Me.Label13)
        Me.GroupBoxAddress.Controls.Add(Me.txtCP)
        Me.GroupBoxAddress.Controls.Add(Me.Label5)
        Me.GroupBoxAddress.Controls.Add(Me.txtAdresse1)
        Me.GroupBoxAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAddress.Location = New System.Drawing.Point(19, 39)
        Me.GroupBoxAddress.Name = "GroupBoxAddress"
        Me.GroupBoxAddress.Size = New System.Drawing.Size(810, 355)
        Me.GroupBoxAddress.TabIndex = 100
        Me.GroupBoxAddress.TabStop = False
        Me.GroupBoxAddress.Text = "Adresse du bien"
        '
        'txtNomLieu
        '
        Me.txtNomLieu.Location = New System.Drawing.Point(72, 27)
        Me.txtNomLieu.MaxLength = 100
        Me.txtNomLieu.Name = "txtNomLieu"
        Me.txtNomLieu.Size = New System.Drawing.Size(716, 20)
        Me.txtNomLieu.TabIndex = 111
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(29, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 13)
        Me.Label17.TabIndex = 110
        Me.Label17.Text = "Libellé"
        '
        'txtPorte
        '
        Me.txtPorte.AcceptsReturn = True
        Me.txtPorte.AllowDrop = True
        Me.txtPorte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorte.Location = New System.Drawing.Point(648, 54)
        Me.txtPorte.MaxLength = 50
        Me.txtPorte.Name = "txtPorte"
        Me.txtPorte.Size = New System.Drawing.Size(140, 20)
        Me.txtPorte.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(610, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 109
        Me.Label15.Text = "Porte"
        '
        'txtEscalier
        '
        Me.txtEscalier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEscalier.Location = New System.Drawing.Point(272, 53)
        Me.txtEscalier.MaxLength = 50
        Me.txtEscalier.Name = "txtEscalier"
        Me.txtEscalier.Size = New System.Drawing.Size(140, 20)
        Me.txtEscalier.TabIndex = 1
        '
        'txtEtage
        '
        Me.txtEtage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEtage.Location = New System.Drawing.Point(459, 53)
        Me.txtEtage.MaxLength = 50
        Me.txtEtage.Name = "txtEtage"
        Me.txtEtage.Size = New System.Drawing.Size(140, 20)
        Me.txtEtage.TabIndex = 2
        '
        'txtBatiment
        '
        Me.txtBatiment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatiment.Location = New System.Drawing.Point(73, 53)
        Me.txtBatiment.MaxLength = 50
        Me.txtBatiment.Name = "txtBatiment"
        Me.txtBatiment.Size = New System.Drawing.Size(140, 20)
        Me.txtBatiment.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(418, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 105
        Me.Label14.Text = "Etage"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(222, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 104
        Me.Label12.Text = "Escalier"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 13)
        Me.Label11.TabIndex = 103
        Me.Label11.Text = "Batiment"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 197)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Région"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(418, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Département"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(30, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Pays"
        '
        'txtVille
        '
        Me.txtVille.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVille.Location = New System.Drawing.Point(214, 134)
        Me.txtVille.MaxLength = 150
        Me.txtVille.Name = "txtVille"
        Me.txtVille.Size = New System.Drawing.Size(574, 20)
        Me.txtVille.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(182, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Ville"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(42, 137)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "CP"
        '
        'txtCP
        '
        Me.txtCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCP.Location = New System.Drawing.Point(72, 134)
        Me.txtCP.MaxLength = 8
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Size = New System.Drawing.Size(98, 20)
        Me.txtCP.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(135, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Voie"
        '
        'txtAdresse1
        '
        Me.txtAdresse1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdresse1.Location = New System.Drawing.Point(168, 79)
        Me.txtAdresse1.MaxLength = 250
        Me.txtAdresse1.Multiline = True
        Me.txtAdresse1.Name = "txtAdresse1"
        Me.txtAdresse1.Size = New System.Drawing.Size(620, 20)
        Me.txtAdresse1.TabIndex = 4
        '
        'txtTel1
        '
        Me.txtTel1.Location = New System.Drawing.Point(73, 273)
        Me.txtTel1.Mask = "00 00 00 00 00"
        Me.txtTel1.Name = "txtTel1"
        Me.txtTel1.Size = New System.Drawing.Size(81, 20)
        Me.txtTel1.TabIndex = 112
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(26, 276)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 13)
        Me.Label24.TabIndex = 113
        Me.Label24.Text = "Tel. 1"
        '
        'txtTel2
        '
        Me.txtTel2.Location = New System.Drawing.Point(214, 273)
        Me.txtTel2.Mask = "00 00 00 00 00"
        Me.txtTel2.Name = "txtTel2"
        Me.txtTel2.Size = New System.Drawing.Size(81, 20)
        Me.txtTel2.TabIndex = 114
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(174, 276)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Tel. 2"
        '
        'txtTel3
        '
        Me.txtTel3.Location = New System.Drawing.Point(73, 299)
        Me.txtTel3.Mask = "00 00 00 00 00"
        Me.txtTel3.Name = "txtTel3"
        Me.txtTel3.Size = New System.Drawing.Size(81, 20)
        Me.txtTel3.TabIndex = 116
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 306)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 117
        Me.Label2.Text = "Tel. 3"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(214, 299)
        Me.txtFax.Mask = "00 00 00 00 00"
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(81, 20)
        Me.txtFax.TabIndex = 118
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(182, 302)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "Fax"
        '
        'TxtMail1
        '
        Me.TxtMail1.Location = New System.Drawing.Point(72, 221)
        Me.TxtMail1.MaxLength = 50
        Me.TxtMail1.Name = "TxtMail1"
        Me.TxtMail1.Size = New System.Drawing.Size(336, 20)
        Me.TxtMail1.TabIndex = 120
        '
        'txtMail2
        '
        Me.txtMail2.Location = New System.Drawing.Point(72, 247)
        Me.txtMail2.MaxLength = 50
        Me.txtMail2.Name = "txtMail2"
        Me.txtMail2.Size = New System.Drawing.Size(337, 20)
        Me.txtMail2.TabIndex = 121
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 122
        Me.Label8.Text = "Mail 1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(26, 250)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 123
        Me.Label10.Text = "Mail 2"
        '
        'txtAdresse2
        '
        Me.txtAdresse2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdresse2.Location = New System.Drawing.Point(72, 105)
        Me.txtAdresse2.MaxLength = 250
        Me.txtAdresse2.Multiline = True
        Me.txtAdresse2.Name = "txtAdresse2"
        Me.txtAdresse2.Size = New System.Drawing.Size(716, 20)
        Me.txtAdresse2.TabIndex = 124
        '
        'txtNumero
        '
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(73, 79)
        Me.txtNumero.MaxLength = 8
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(56, 20)
        Me.txtNumero.TabIndex = 125
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(45, 82)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 13)
        Me.Label16.TabIndex = 126
        Me.Label16.Text = "N°"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(6, 108)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 13)
        Me.Label18.TabIndex = 127
        Me.Label18.Text = "Complément"
        '
        'CboPays1
        '
        Me.CboPays1.Location = New System.Drawing.Point(73, 163)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(336, 23)
        Me.CboPays1.TabIndex = 9
        '
        'CboRegion1
        '
        Me.CboRegion1.Location = New System.Drawing.Point(72, 192)
        Me.CboRegion1.Name = "CboRegion1"
        Me.CboRegion1.ShowElementAucun = True
        Me.CboRegion1.Size = New System.Drawing.Size(337, 23)
        Me.CboRegion1.TabIndex = 7
        '
        'CboDepartement1
        '
        Me.CboDepartement1.Location = New System.Drawing.Point(489, 163)
        Me.CboDepartement1.Name = "CboDepartement1"
        Me.CboDepartement1.ShowElementAucun = True
        Me.CboDepartement1.Size = New System.Drawing.Size(299, 23)
        Me.CboDepartement1.TabIndex = 8
        '
        'CtrlInfosGPS1
        '
        Me.CtrlInfosGPS1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtrlInfosGPS1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlInfosGPS1.Location = New System.Drawing.Point(489, 197)
        Me.CtrlInfosGPS1.Name = "CtrlInfosGPS1"
        Me.CtrlInfosGPS1.Size = New System.Drawing.Size(205, 102)
        Me.CtrlInfosGPS1.TabIndex = 11
        '
        'CtrlBienImmoTab4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxAddress)
        Me.Name = "CtrlBienImmoTab4"
        Me.Size = New System.Drawing.Size(850, 413)
        Me.GroupBoxAddress.ResumeLayout(False)
        Me.GroupBoxAddress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxAddress As System.Windows.Forms.GroupBox
    Friend WithEvents txtNomLieu As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboPays1 As galrarix.soltetia.UiLibForm.CboPays
    Friend WithEvents txtPorte As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtEscalier As System.Windows.Forms.TextBox
    Friend WithEvents txtEtage As System.Windows.Forms.TextBox
    Friend WithEvents txtBatiment As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboRegion1 As galrarix.soltetia.UiLibForm.CboRegion
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboDepartement1 As galrarix.soltetia.UiLibForm.CboDepartement
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents CtrlInfosGPS1 As galrarix.soltetia.UiLibForm.CtrlInfosGPS
    Friend WithEvents txtVille As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCP As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAdresse1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMail2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMail1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFax As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTel3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTel2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTel1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtAdresse2 As System.Windows.Forms.TextBox

End Class
