<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlReglement
    Inherits System.Windows.Forms.UserControl

    'Contrôle remplaçant la méthode Dispose pour nettoyer la liste des composants.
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboModeReglement1 = New galrarix.soltetia.UiLibForm.CboModeReglement()
        Me.DTP_DateReglement = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMontant = New System.Windows.Forms.TextBox()
        Me.CboFactEntete1 = New galrarix.soltetia.UiLibForm.CboFactEntete2018()
        Me.txtTotalFacture = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRestantARegler = New System.Windows.Forms.TextBox()
        Me.ChkEstPointer = New System.Windows.Forms.CheckBox()
        Me.DTP_DatePointage = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(395, 144)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(16, 13)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Id"
        Me.lblId.Visible = False
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(418, 139)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 11
        Me.txtId.Visible = False
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(121, 58)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(429, 20)
        Me.txtLibelle.TabIndex = 12
        Me.txtLibelle.Text = "Règlement facture"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(78, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Libellé"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Mode Règlement"
        '
        'CboModeReglement1
        '
        Me.CboModeReglement1.Location = New System.Drawing.Point(121, 84)
        Me.CboModeReglement1.ModeReglements = Nothing
        Me.CboModeReglement1.Name = "CboModeReglement1"
        Me.CboModeReglement1.ShowElementAucun = True
        Me.CboModeReglement1.Size = New System.Drawing.Size(254, 21)
        Me.CboModeReglement1.TabIndex = 16
        '
        'DTP_DateReglement
        '
        Me.DTP_DateReglement.DTP_DateWidth = 0
        Me.DTP_DateReglement.DTP_TimeWidth = 0
        Me.DTP_DateReglement.Location = New System.Drawing.Point(121, 138)
        Me.DTP_DateReglement.ModeDateSeule = False
        Me.DTP_DateReglement.ModeHeureSeul = False
        Me.DTP_DateReglement.Name = "DTP_DateReglement"
        Me.DTP_DateReglement.ShowUpDownDate = False
        Me.DTP_DateReglement.ShowUpDownTime = True
        Me.DTP_DateReglement.Size = New System.Drawing.Size(225, 23)
        Me.DTP_DateReglement.TabIndex = 17
        Me.DTP_DateReglement.TypeFormatDate = Nothing
        Me.DTP_DateReglement.TypeFormatTime = Nothing
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Date d'effet"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "N° Facture"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(69, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Montant"
        '
        'txtMontant
        '
        Me.txtMontant.Location = New System.Drawing.Point(121, 32)
        Me.txtMontant.MaxLength = 20
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(120, 20)
        Me.txtMontant.TabIndex = 21
        '
        'CboFactEntete1
        '
        Me.CboFactEntete1.Location = New System.Drawing.Point(121, 111)
        Me.CboFactEntete1.Name = "CboFactEntete1"
        Me.CboFactEntete1.ShowElementAucun = True
        Me.CboFactEntete1.Size = New System.Drawing.Size(254, 21)
        Me.CboFactEntete1.TabIndex = 22
        '
        'txtTotalFacture
        '
        Me.txtTotalFacture.Enabled = False
        Me.txtTotalFacture.Location = New System.Drawing.Point(309, 32)
        Me.txtTotalFacture.MaxLength = 20
        Me.txtTotalFacture.Name = "txtTotalFacture"
        Me.txtTotalFacture.Size = New System.Drawing.Size(120, 20)
        Me.txtTotalFacture.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(306, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Montant Facture"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(432, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Restant à régler"
        '
        'txtRestantARegler
        '
        Me.txtRestantARegler.Enabled = False
        Me.txtRestantARegler.Location = New System.Drawing.Point(435, 32)
        Me.txtRestantARegler.MaxLength = 20
        Me.txtRestantARegler.Name = "txtRestantARegler"
        Me.txtRestantARegler.Size = New System.Drawing.Size(115, 20)
        Me.txtRestantARegler.TabIndex = 25
        '
        'ChkEstPointer
        '
        Me.ChkEstPointer.AutoSize = True
        Me.ChkEstPointer.Location = New System.Drawing.Point(418, 92)
        Me.ChkEstPointer.Name = "ChkEstPointer"
        Me.ChkEstPointer.Size = New System.Drawing.Size(67, 17)
        Me.ChkEstPointer.TabIndex = 27
        Me.ChkEstPointer.Text = "Pointé le"
        Me.ChkEstPointer.UseVisualStyleBackColor = True
        '
        'DTP_DatePointage
        '
        Me.DTP_DatePointage.DTP_DateWidth = 0
        Me.DTP_DatePointage.DTP_TimeWidth = 0
        Me.DTP_DatePointage.Location = New System.Drawing.Point(418, 110)
        Me.DTP_DatePointage.ModeDateSeule = False
        Me.DTP_DatePointage.ModeHeureSeul = False
        Me.DTP_DatePointage.Name = "DTP_DatePointage"
        Me.DTP_DatePointage.ShowUpDownDate = False
        Me.DTP_DatePointage.ShowUpDownTime = True
        Me.DTP_DatePointage.Size = New System.Drawing.Size(132, 23)
        Me.DTP_DatePointage.TabIndex = 29
        Me.DTP_DatePointage.TypeFormatDate = Nothing
        Me.DTP_DatePointage.TypeFormatTime = Nothing
        '
        'CtrlReglement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DTP_DatePointage)
        Me.Controls.Add(Me.ChkEstPointer)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRestantARegler)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTotalFacture)
        Me.Controls.Add(Me.CboFactEntete1)
        Me.Controls.Add(Me.txtMontant)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DTP_DateReglement)
        Me.Controls.Add(Me.CboModeReglement1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlReglement"
        Me.Size = New System.Drawing.Size(611, 199)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboModeReglement1 As galrarix.soltetia.UiLibForm.CboModeReglement
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DTP_DateReglement As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMontant As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboFactEntete1 As galrarix.soltetia.UiLibForm.CboFactEntete2018
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalFacture As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRestantARegler As System.Windows.Forms.TextBox
    Friend WithEvents DTP_DatePointage As CtrlDateTimePiker
    Friend WithEvents ChkEstPointer As CheckBox
End Class
