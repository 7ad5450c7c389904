<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlAdresseComplete
    Inherits System.Windows.Forms.UserControl

    'Control dérivé remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.txtCP = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBoxAdresse = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboRegion1 = New galrarix.soltetia.UiLibForm.CboRegion()
        Me.txtProVille = New System.Windows.Forms.TextBox()
        Me.txtProCP = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CboCiviliteTypePro = New galrarix.soltetia.UiLibForm.CboCiviliteType()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtProRaisonSocial = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtProNomGerant = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtProPrenomGerant = New System.Windows.Forms.TextBox()
        Me.txtProAdresse = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboPays1 = New galrarix.soltetia.UiLibForm.CboPays()
        Me.CboDepartement1 = New galrarix.soltetia.UiLibForm.CboDepartement()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblIdAdresse = New System.Windows.Forms.Label()
        Me.txtIdAdresse = New System.Windows.Forms.TextBox()
        Me.CtrlInfosGPS1 = New galrarix.soltetia.UiLibForm.CtrlInfosGPS()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBoxAdresse.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCP
        '
        Me.txtCP.Location = New System.Drawing.Point(106, 124)
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Size = New System.Drawing.Size(74, 20)
        Me.txtCP.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(70, 131)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "N°"
        '
        'GroupBoxAdresse
        '
        Me.GroupBoxAdresse.Controls.Add(Me.Label8)
        Me.GroupBoxAdresse.Controls.Add(Me.CboRegion1)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProVille)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProCP)
        Me.GroupBoxAdresse.Controls.Add(Me.Label27)
        Me.GroupBoxAdresse.Controls.Add(Me.Label28)
        Me.GroupBoxAdresse.Controls.Add(Me.CboCiviliteTypePro)
        Me.GroupBoxAdresse.Controls.Add(Me.Label5)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProRaisonSocial)
        Me.GroupBoxAdresse.Controls.Add(Me.Label34)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProNomGerant)
        Me.GroupBoxAdresse.Controls.Add(Me.Label6)
        Me.GroupBoxAdresse.Controls.Add(Me.Label7)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProPrenomGerant)
        Me.GroupBoxAdresse.Controls.Add(Me.txtProAdresse)
        Me.GroupBoxAdresse.Controls.Add(Me.Label29)
        Me.GroupBoxAdresse.Controls.Add(Me.Label3)
        Me.GroupBoxAdresse.Controls.Add(Me.CboPays1)
        Me.GroupBoxAdresse.Controls.Add(Me.CboDepartement1)
        Me.GroupBoxAdresse.Controls.Add(Me.Label2)
        Me.GroupBoxAdresse.Controls.Add(Me.Label1)
        Me.GroupBoxAdresse.Controls.Add(Me.lblIdAdresse)
        Me.GroupBoxAdresse.Controls.Add(Me.txtIdAdresse)
        Me.GroupBoxAdresse.Controls.Add(Me.txtCP)
        Me.GroupBoxAdresse.Controls.Add(Me.CtrlInfosGPS1)
        Me.GroupBoxAdresse.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxAdresse.Name = "GroupBoxAdresse"
        Me.GroupBoxAdresse.Size = New System.Drawing.Size(618, 373)
        Me.GroupBoxAdresse.TabIndex = 10
        Me.GroupBoxAdresse.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(330, 186)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Region"
        '
        'CboRegion1
        '
        Me.CboRegion1.Location = New System.Drawing.Point(377, 181)
        Me.CboRegion1.Name = "CboRegion1"
        Me.CboRegion1.ShowElementAucun = True
        Me.CboRegion1.Size = New System.Drawing.Size(214, 23)
        Me.CboRegion1.TabIndex = 39
        '
        'txtProVille
        '
        Me.txtProVille.Location = New System.Drawing.Point(318, 124)
        Me.txtProVille.MaxLength = 50
        Me.txtProVille.Name = "txtProVille"
        Me.txtProVille.Size = New System.Drawing.Size(273, 20)
        Me.txtProVille.TabIndex = 36
        '
        'txtProCP
        '
        Me.txtProCP.Location = New System.Drawing.Point(215, 124)
        Me.txtProCP.MaxLength = 5
        Me.txtProCP.Name = "txtProCP"
        Me.txtProCP.Size = New System.Drawing.Size(65, 20)
        Me.txtProCP.TabIndex = 35
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(286, 127)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 15)
        Me.Label27.TabIndex = 37
        Me.Label27.Text = "Ville"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(188, 127)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(23, 15)
        Me.Label28.TabIndex = 38
        Me.Label28.Text = "CP"
        '
        'CboCiviliteTypePro
        '
        Me.CboCiviliteTypePro.Location = New System.Drawing.Point(106, 42)
        Me.CboCiviliteTypePro.Name = "CboCiviliteTypePro"
        Me.CboCiviliteTypePro.ShowElementAucun = True
        Me.CboCiviliteTypePro.Size = New System.Drawing.Size(157, 23)
        Me.CboCiviliteTypePro.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 15)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Raison Sociale"
        '
        'txtProRaisonSocial
        '
        Me.txtProRaisonSocial.Location = New System.Drawing.Point(107, 17)
        Me.txtProRaisonSocial.MaxLength = 100
        Me.txtProRaisonSocial.Name = "txtProRaisonSocial"
        Me.txtProRaisonSocial.Size = New System.Drawing.Size(392, 20)
        Me.txtProRaisonSocial.TabIndex = 25
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(11, 50)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(42, 15)
        Me.Label34.TabIndex = 34
        Me.Label34.Text = "Civilité"
        '
        'txtProNomGerant
        '
        Me.txtProNomGerant.Location = New System.Drawing.Point(106, 74)
        Me.txtProNomGerant.MaxLength = 50
        Me.txtProNomGerant.Name = "txtProNomGerant"
        Me.txtProNomGerant.Size = New System.Drawing.Size(189, 20)
        Me.txtProNomGerant.TabIndex = 28
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Nom "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(326, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Prénom"
        '
        'txtProPrenomGerant
        '
        Me.txtProPrenomGerant.Location = New System.Drawing.Point(393, 74)
        Me.txtProPrenomGerant.MaxLength = 50
        Me.txtProPrenomGerant.Name = "txtProPrenomGerant"
        Me.txtProPrenomGerant.Size = New System.Drawing.Size(197, 20)
        Me.txtProPrenomGerant.TabIndex = 30
        '
        'txtProAdresse
        '
        Me.txtProAdresse.Location = New System.Drawing.Point(106, 100)
        Me.txtProAdresse.MaxLength = 150
        Me.txtProAdresse.Name = "txtProAdresse"
        Me.txtProAdresse.Size = New System.Drawing.Size(484, 20)
        Me.txtProAdresse.TabIndex = 32
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(33, 103)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(61, 15)
        Me.Label29.TabIndex = 33
        Me.Label29.Text = "Rue / voie"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Pays"
        '
        'CboPays1
        '
        Me.CboPays1.Location = New System.Drawing.Point(54, 244)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(209, 23)
        Me.CboPays1.TabIndex = 14
        '
        'CboDepartement1
        '
        Me.CboDepartement1.Location = New System.Drawing.Point(54, 273)
        Me.CboDepartement1.Name = "CboDepartement1"
        Me.CboDepartement1.ShowElementAucun = True
        Me.CboDepartement1.Size = New System.Drawing.Size(209, 23)
        Me.CboDepartement1.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 279)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 15)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Dep"
        '
        'lblIdAdresse
        '
        Me.lblIdAdresse.AutoSize = True
        Me.lblIdAdresse.Location = New System.Drawing.Point(344, 51)
        Me.lblIdAdresse.Name = "lblIdAdresse"
        Me.lblIdAdresse.Size = New System.Drawing.Size(17, 15)
        Me.lblIdAdresse.TabIndex = 11
        Me.lblIdAdresse.Text = "Id"
        Me.lblIdAdresse.Visible = False
        '
        'txtIdAdresse
        '
        Me.txtIdAdresse.Location = New System.Drawing.Point(393, 48)
        Me.txtIdAdresse.Name = "txtIdAdresse"
        Me.txtIdAdresse.Size = New System.Drawing.Size(94, 20)
        Me.txtIdAdresse.TabIndex = 10
        Me.txtIdAdresse.Visible = False
        '
        'CtrlInfosGPS1
        '
        Me.CtrlInfosGPS1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlInfosGPS1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtrlInfosGPS1.Location = New System.Drawing.Point(304, 232)
        Me.CtrlInfosGPS1.Name = "CtrlInfosGPS1"
        Me.CtrlInfosGPS1.Size = New System.Drawing.Size(285, 98)
        Me.CtrlInfosGPS1.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlAdresseComplete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxAdresse)
        Me.Name = "CtrlAdresseComplete"
        Me.Size = New System.Drawing.Size(621, 376)
        Me.GroupBoxAdresse.ResumeLayout(False)
        Me.GroupBoxAdresse.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCP As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBoxAdresse As GroupBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents CtrlInfosGPS1 As CtrlInfosGPS
    Friend WithEvents lblIdAdresse As Label
    Friend WithEvents txtIdAdresse As TextBox
    Friend WithEvents CboDepartement1 As CboDepartement
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CboPays1 As CboPays
    Friend WithEvents CboCiviliteTypePro As CboCiviliteType
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtProRaisonSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtProNomGerant As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtProPrenomGerant As System.Windows.Forms.TextBox
    Friend WithEvents txtProAdresse As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtProVille As System.Windows.Forms.TextBox
    Friend WithEvents txtProCP As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboRegion1 As CboRegion
End Class
