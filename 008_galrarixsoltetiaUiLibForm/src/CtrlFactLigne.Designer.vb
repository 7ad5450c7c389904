<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlFactLigne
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumFacture = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.txtMontantUnitaire = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtTauxTVA = New System.Windows.Forms.TextBox()
        Me.txtNumLigne = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTotalLigne = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEvtLie = New System.Windows.Forms.TextBox()
        Me.txtNumItemLie = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtReducClient = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CboEvtType1 = New galrarix.soltetia.UiLibForm.CboEvtType()
        Me.CtrlLabelUniteMonnaie5 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie4 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        Me.CtrlLabelUniteMonnaie1 = New galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(272, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "N° Facture"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Libellé ligne"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(14, 74)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(83, 13)
        Me.label3.TabIndex = 2
        Me.label3.Text = "Montant unitaire"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Quantité"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Taux TVA"
        '
        'txtNumFacture
        '
        Me.txtNumFacture.Location = New System.Drawing.Point(346, 17)
        Me.txtNumFacture.Name = "txtNumFacture"
        Me.txtNumFacture.ReadOnly = True
        Me.txtNumFacture.Size = New System.Drawing.Size(112, 20)
        Me.txtNumFacture.TabIndex = 9
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(117, 45)
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(341, 20)
        Me.txtLibelle.TabIndex = 1
        '
        'txtMontantUnitaire
        '
        Me.txtMontantUnitaire.Location = New System.Drawing.Point(117, 71)
        Me.txtMontantUnitaire.Name = "txtMontantUnitaire"
        Me.txtMontantUnitaire.Size = New System.Drawing.Size(78, 20)
        Me.txtMontantUnitaire.TabIndex = 2
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(117, 97)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(78, 20)
        Me.txtQty.TabIndex = 3
        '
        'txtTauxTVA
        '
        Me.txtTauxTVA.Location = New System.Drawing.Point(117, 123)
        Me.txtTauxTVA.Name = "txtTauxTVA"
        Me.txtTauxTVA.Size = New System.Drawing.Size(78, 20)
        Me.txtTauxTVA.TabIndex = 4
        '
        'txtNumLigne
        '
        Me.txtNumLigne.Location = New System.Drawing.Point(346, 85)
        Me.txtNumLigne.Name = "txtNumLigne"
        Me.txtNumLigne.ReadOnly = True
        Me.txtNumLigne.Size = New System.Drawing.Size(112, 20)
        Me.txtNumLigne.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(277, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "N° Ligne"
        '
        'txtTotalLigne
        '
        Me.txtTotalLigne.Location = New System.Drawing.Point(117, 175)
        Me.txtTotalLigne.Name = "txtTotalLigne"
        Me.txtTotalLigne.ReadOnly = True
        Me.txtTotalLigne.Size = New System.Drawing.Size(78, 20)
        Me.txtTotalLigne.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Total Ligne HT"
        '
        'txtEvtLie
        '
        Me.txtEvtLie.Location = New System.Drawing.Point(346, 111)
        Me.txtEvtLie.Name = "txtEvtLie"
        Me.txtEvtLie.ReadOnly = True
        Me.txtEvtLie.Size = New System.Drawing.Size(112, 20)
        Me.txtEvtLie.TabIndex = 8
        '
        'txtNumItemLie
        '
        Me.txtNumItemLie.Location = New System.Drawing.Point(346, 137)
        Me.txtNumItemLie.Name = "txtNumItemLie"
        Me.txtNumItemLie.ReadOnly = True
        Me.txtNumItemLie.Size = New System.Drawing.Size(112, 20)
        Me.txtNumItemLie.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(277, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "N° Item lié"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(277, 114)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "N° Evt lié"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Evenement facturé"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtReducClient
        '
        Me.txtReducClient.Location = New System.Drawing.Point(117, 149)
        Me.txtReducClient.Name = "txtReducClient"
        Me.txtReducClient.Size = New System.Drawing.Size(78, 20)
        Me.txtReducClient.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Réduction client"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(201, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(15, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "%"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(201, 126)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(15, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "%"
        '
        'CboEvtType1
        '
        Me.CboEvtType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEvtType1.Location = New System.Drawing.Point(117, 16)
        Me.CboEvtType1.Name = "CboEvtType1"
        Me.CboEvtType1.ShowElementAucun = False
        Me.CboEvtType1.Size = New System.Drawing.Size(134, 23)
        Me.CboEvtType1.TabIndex = 0
        '
        'CtrlLabelUniteMonnaie5
        '
        Me.CtrlLabelUniteMonnaie5.Location = New System.Drawing.Point(201, 100)
        Me.CtrlLabelUniteMonnaie5.Name = "CtrlLabelUniteMonnaie5"
        Me.CtrlLabelUniteMonnaie5.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie5.TabIndex = 26
        '
        'CtrlLabelUniteMonnaie4
        '
        Me.CtrlLabelUniteMonnaie4.Location = New System.Drawing.Point(202, 74)
        Me.CtrlLabelUniteMonnaie4.Name = "CtrlLabelUniteMonnaie4"
        Me.CtrlLabelUniteMonnaie4.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie4.TabIndex = 25
        '
        'CtrlLabelUniteMonnaie1
        '
        Me.CtrlLabelUniteMonnaie1.Location = New System.Drawing.Point(202, 179)
        Me.CtrlLabelUniteMonnaie1.Name = "CtrlLabelUniteMonnaie1"
        Me.CtrlLabelUniteMonnaie1.Size = New System.Drawing.Size(17, 15)
        Me.CtrlLabelUniteMonnaie1.TabIndex = 22
        '
        'CtrlFactLigne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CboEvtType1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.CtrlLabelUniteMonnaie5)
        Me.Controls.Add(Me.CtrlLabelUniteMonnaie4)
        Me.Controls.Add(Me.CtrlLabelUniteMonnaie1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtReducClient)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNumItemLie)
        Me.Controls.Add(Me.txtEvtLie)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotalLigne)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNumLigne)
        Me.Controls.Add(Me.txtTauxTVA)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.txtMontantUnitaire)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtNumFacture)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "CtrlFactLigne"
        Me.Size = New System.Drawing.Size(502, 216)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumFacture As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents txtMontantUnitaire As System.Windows.Forms.TextBox
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents txtTauxTVA As System.Windows.Forms.TextBox
    Friend WithEvents txtNumLigne As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalLigne As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtEvtLie As System.Windows.Forms.TextBox
    Friend WithEvents txtNumItemLie As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CtrlLabelUniteMonnaie5 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie4 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents CtrlLabelUniteMonnaie1 As galrarix.soltetia.UiLibForm.CtrlLabelUniteMonnaie
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtReducClient As System.Windows.Forms.TextBox
    Friend WithEvents CboEvtType1 As galrarix.soltetia.UiLibForm.CboEvtType

End Class
