<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlFactLigne2018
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
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.txtPrixUnitaire = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtNumLigne = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTotalLigne = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtPourcentReducClient = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNumLigne = New System.Windows.Forms.Label()
        Me.txtOrdreLigne = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboFrequenceTarification1 = New galrarix.soltetia.UiLibForm.CboFrequenceTarification()
        Me.CboTypeTarif1 = New galrarix.soltetia.UiLibForm.CboTypeTarif()
        Me.ElementHost3 = New System.Windows.Forms.Integration.ElementHost()
        Me.CtrlCboArticleComptableWpf1 = New galrarix.soltetia.UiLibForm.CtrlCboArticleComptableWpf()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Descriptif ligne"
        '
        'label3
        '
        Me.label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(107, 458)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(93, 15)
        Me.label3.TabIndex = 2
        Me.label3.Text = "Prix Unitaire HT"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(238, 458)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Quantité"
        '
        'txtLibelle
        '
        Me.txtLibelle.AcceptsReturn = True
        Me.txtLibelle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLibelle.Location = New System.Drawing.Point(110, 85)
        Me.txtLibelle.Multiline = True
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLibelle.Size = New System.Drawing.Size(720, 321)
        Me.txtLibelle.TabIndex = 1
        '
        'txtPrixUnitaire
        '
        Me.txtPrixUnitaire.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPrixUnitaire.Location = New System.Drawing.Point(110, 474)
        Me.txtPrixUnitaire.Name = "txtPrixUnitaire"
        Me.txtPrixUnitaire.Size = New System.Drawing.Size(113, 20)
        Me.txtPrixUnitaire.TabIndex = 2
        '
        'txtQty
        '
        Me.txtQty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtQty.Location = New System.Drawing.Point(229, 474)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(66, 20)
        Me.txtQty.TabIndex = 3
        '
        'txtNumLigne
        '
        Me.txtNumLigne.Location = New System.Drawing.Point(655, 57)
        Me.txtNumLigne.Name = "txtNumLigne"
        Me.txtNumLigne.ReadOnly = True
        Me.txtNumLigne.Size = New System.Drawing.Size(112, 20)
        Me.txtNumLigne.TabIndex = 7
        Me.txtNumLigne.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(652, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 15)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Id"
        Me.Label6.Visible = False
        '
        'txtTotalLigne
        '
        Me.txtTotalLigne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTotalLigne.Location = New System.Drawing.Point(585, 474)
        Me.txtTotalLigne.Name = "txtTotalLigne"
        Me.txtTotalLigne.ReadOnly = True
        Me.txtTotalLigne.Size = New System.Drawing.Size(114, 20)
        Me.txtTotalLigne.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(582, 458)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 15)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Total Ligne HT"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtPourcentReducClient
        '
        Me.txtPourcentReducClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPourcentReducClient.Location = New System.Drawing.Point(301, 474)
        Me.txtPourcentReducClient.Name = "txtPourcentReducClient"
        Me.txtPourcentReducClient.Size = New System.Drawing.Size(76, 20)
        Me.txtPourcentReducClient.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(302, 458)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 15)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "% Réduction"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(63, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 15)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Article"
        '
        'lblNumLigne
        '
        Me.lblNumLigne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumLigne.AutoSize = True
        Me.lblNumLigne.Location = New System.Drawing.Point(406, 458)
        Me.lblNumLigne.Name = "lblNumLigne"
        Me.lblNumLigne.Size = New System.Drawing.Size(111, 15)
        Me.lblNumLigne.TabIndex = 38
        Me.lblNumLigne.Text = "N° ligne sur facture"
        '
        'txtOrdreLigne
        '
        Me.txtOrdreLigne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtOrdreLigne.Location = New System.Drawing.Point(409, 474)
        Me.txtOrdreLigne.Name = "txtOrdreLigne"
        Me.txtOrdreLigne.Size = New System.Drawing.Size(94, 20)
        Me.txtOrdreLigne.TabIndex = 39
        Me.txtOrdreLigne.Text = "0"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(31, 417)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 15)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Base tarifaire"
        '
        'CboFrequenceTarification1
        '
        Me.CboFrequenceTarification1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CboFrequenceTarification1.AppContext = Nothing
        Me.CboFrequenceTarification1.Location = New System.Drawing.Point(343, 412)
        Me.CboFrequenceTarification1.Name = "CboFrequenceTarification1"
        Me.CboFrequenceTarification1.ShowElementAucun = True
        Me.CboFrequenceTarification1.Size = New System.Drawing.Size(227, 23)
        Me.CboFrequenceTarification1.TabIndex = 44
        '
        'CboTypeTarif1
        '
        Me.CboTypeTarif1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CboTypeTarif1.AppContext = Nothing
        Me.CboTypeTarif1.Location = New System.Drawing.Point(110, 412)
        Me.CboTypeTarif1.Name = "CboTypeTarif1"
        Me.CboTypeTarif1.ShowElementAucun = True
        Me.CboTypeTarif1.Size = New System.Drawing.Size(227, 23)
        Me.CboTypeTarif1.TabIndex = 43
        '
        'ElementHost3
        '
        Me.ElementHost3.Location = New System.Drawing.Point(110, 29)
        Me.ElementHost3.Name = "ElementHost3"
        Me.ElementHost3.Size = New System.Drawing.Size(536, 51)
        Me.ElementHost3.TabIndex = 42
        Me.ElementHost3.Child = Me.CtrlCboArticleComptableWpf1
        '
        'CtrlFactLigne2018
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CboFrequenceTarification1)
        Me.Controls.Add(Me.CboTypeTarif1)
        Me.Controls.Add(Me.ElementHost3)
        Me.Controls.Add(Me.txtOrdreLigne)
        Me.Controls.Add(Me.lblNumLigne)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPourcentReducClient)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotalLigne)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNumLigne)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtPrixUnitaire)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CtrlFactLigne2018"
        Me.Size = New System.Drawing.Size(884, 519)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents txtPrixUnitaire As System.Windows.Forms.TextBox
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents txtNumLigne As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalLigne As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPourcentReducClient As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtOrdreLigne As System.Windows.Forms.TextBox
    Friend WithEvents lblNumLigne As System.Windows.Forms.Label
    Friend WithEvents ElementHost3 As System.Windows.Forms.Integration.ElementHost
    Friend CtrlCboArticleComptableWpf1 As CtrlCboArticleComptableWpf
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboFrequenceTarification1 As CboFrequenceTarification
    Friend WithEvents CboTypeTarif1 As CboTypeTarif
End Class
