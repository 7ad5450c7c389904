<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlArticleComptable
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.txtCodeArticle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkGenererCodeArticle = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkEstDefaut = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPrixDefaut = New System.Windows.Forms.TextBox()
        Me.TxtQtyDefaut = New System.Windows.Forms.TextBox()
        Me.lblInfoPrix = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtDescription = New System.Windows.Forms.TextBox()
        Me.ChkMasqueArticle = New System.Windows.Forms.CheckBox()
        Me.CboFamilleComptable1 = New galrarix.soltetia.UiLibForm.CboFamilleComptable()
        Me.CboItemLier1 = New galrarix.soltetia.UiLibForm.CboItems()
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
        Me.lblId.Location = New System.Drawing.Point(268, 28)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(17, 15)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Id"
        Me.lblId.Visible = False
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(290, 26)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 11
        Me.txtId.Visible = False
        '
        'txtLibelle
        '
        Me.txtLibelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLibelle.Location = New System.Drawing.Point(120, 74)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Multiline = True
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(789, 20)
        Me.txtLibelle.TabIndex = 12
        '
        'txtCodeArticle
        '
        Me.txtCodeArticle.Location = New System.Drawing.Point(120, 48)
        Me.txtCodeArticle.MaxLength = 30
        Me.txtCodeArticle.Name = "txtCodeArticle"
        Me.txtCodeArticle.Size = New System.Drawing.Size(260, 20)
        Me.txtCodeArticle.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 15)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Code Article"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(42, 509)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(302, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Elément locatif traité en comptabilité via cet article"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(42, 477)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 15)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Famille comptable de l'article"
        '
        'chkGenererCodeArticle
        '
        Me.chkGenererCodeArticle.AutoSize = True
        Me.chkGenererCodeArticle.Checked = True
        Me.chkGenererCodeArticle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGenererCodeArticle.Location = New System.Drawing.Point(386, 51)
        Me.chkGenererCodeArticle.Name = "chkGenererCodeArticle"
        Me.chkGenererCodeArticle.Size = New System.Drawing.Size(171, 19)
        Me.chkGenererCodeArticle.TabIndex = 21
        Me.chkGenererCodeArticle.Text = "numérotation automatique"
        Me.chkGenererCodeArticle.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 15)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Libellé"
        '
        'chkEstDefaut
        '
        Me.chkEstDefaut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEstDefaut.AutoSize = True
        Me.chkEstDefaut.Checked = True
        Me.chkEstDefaut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEstDefaut.Location = New System.Drawing.Point(349, 529)
        Me.chkEstDefaut.Name = "chkEstDefaut"
        Me.chkEstDefaut.Size = New System.Drawing.Size(319, 19)
        Me.chkEstDefaut.TabIndex = 23
        Me.chkEstDefaut.Text = "Article par défaut pour facturer la location de l'élément"
        Me.chkEstDefaut.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 565)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Prix par défaut"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(42, 538)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 15)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Quantité par défaut"
        '
        'txtPrixDefaut
        '
        Me.txtPrixDefaut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPrixDefaut.Location = New System.Drawing.Point(177, 562)
        Me.txtPrixDefaut.MaxLength = 10
        Me.txtPrixDefaut.Name = "txtPrixDefaut"
        Me.txtPrixDefaut.Size = New System.Drawing.Size(68, 20)
        Me.txtPrixDefaut.TabIndex = 26
        Me.txtPrixDefaut.Text = "0.0000"
        Me.txtPrixDefaut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQtyDefaut
        '
        Me.TxtQtyDefaut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtQtyDefaut.Location = New System.Drawing.Point(178, 535)
        Me.TxtQtyDefaut.MaxLength = 10
        Me.TxtQtyDefaut.Name = "TxtQtyDefaut"
        Me.TxtQtyDefaut.Size = New System.Drawing.Size(67, 20)
        Me.TxtQtyDefaut.TabIndex = 27
        Me.TxtQtyDefaut.Text = "1"
        Me.TxtQtyDefaut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInfoPrix
        '
        Me.lblInfoPrix.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInfoPrix.AutoSize = True
        Me.lblInfoPrix.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblInfoPrix.Location = New System.Drawing.Point(268, 568)
        Me.lblInfoPrix.Name = "lblInfoPrix"
        Me.lblInfoPrix.Size = New System.Drawing.Size(234, 15)
        Me.lblInfoPrix.TabIndex = 28
        Me.lblInfoPrix.Text = "* Le prix sera cherché dans la fiche article"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(42, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 15)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Description"
        '
        'TxtDescription
        '
        Me.TxtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtDescription.Location = New System.Drawing.Point(120, 100)
        Me.TxtDescription.Multiline = True
        Me.TxtDescription.Name = "TxtDescription"
        Me.TxtDescription.Size = New System.Drawing.Size(789, 364)
        Me.TxtDescription.TabIndex = 30
        '
        'ChkMasqueArticle
        '
        Me.ChkMasqueArticle.AutoSize = True
        Me.ChkMasqueArticle.Location = New System.Drawing.Point(120, 23)
        Me.ChkMasqueArticle.Name = "ChkMasqueArticle"
        Me.ChkMasqueArticle.Size = New System.Drawing.Size(113, 19)
        Me.ChkMasqueArticle.TabIndex = 31
        Me.ChkMasqueArticle.Text = "Article désactivé"
        Me.ChkMasqueArticle.UseVisualStyleBackColor = True
        '
        'CboFamilleComptable1
        '
        Me.CboFamilleComptable1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboFamilleComptable1.FamilleComptables = Nothing
        Me.CboFamilleComptable1.Location = New System.Drawing.Point(290, 475)
        Me.CboFamilleComptable1.Name = "CboFamilleComptable1"
        Me.CboFamilleComptable1.ShowElementAucun = True
        Me.CboFamilleComptable1.Size = New System.Drawing.Size(596, 23)
        Me.CboFamilleComptable1.TabIndex = 19
        '
        'CboItemLier1
        '
        Me.CboItemLier1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboItemLier1.BlockEnvoiEvtCboSelected = False
        Me.CboItemLier1.IdChantier = 0
        Me.CboItemLier1.ItemGroupType = 0
        Me.CboItemLier1.LibelleElementAucun = "Aucun"
        Me.CboItemLier1.ListAllLienItemChantier = Nothing
        Me.CboItemLier1.Location = New System.Drawing.Point(348, 504)
        Me.CboItemLier1.Margin = New System.Windows.Forms.Padding(1)
        Me.CboItemLier1.ModeClassementItem = galrarix.soltetia.UiLibForm.CboItems.ClassementModeEnum.ClassementFacturation
        Me.CboItemLier1.Name = "CboItemLier1"
        Me.CboItemLier1.ShowElementAucun = True
        Me.CboItemLier1.ShowTousLesElements = False
        Me.CboItemLier1.Size = New System.Drawing.Size(538, 23)
        Me.CboItemLier1.TabIndex = 16
        '
        'CtrlArticleComptable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChkMasqueArticle)
        Me.Controls.Add(Me.TxtDescription)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblInfoPrix)
        Me.Controls.Add(Me.TxtQtyDefaut)
        Me.Controls.Add(Me.txtPrixDefaut)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkEstDefaut)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkGenererCodeArticle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CboFamilleComptable1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboItemLier1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodeArticle)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlArticleComptable"
        Me.Size = New System.Drawing.Size(961, 609)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodeArticle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboItemLier1 As galrarix.soltetia.UiLibForm.CboItems
    Friend WithEvents CboFamilleComptable1 As galrarix.soltetia.UiLibForm.CboFamilleComptable
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkGenererCodeArticle As System.Windows.Forms.CheckBox
    Friend WithEvents chkEstDefaut As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtQtyDefaut As System.Windows.Forms.TextBox
    Friend WithEvents txtPrixDefaut As System.Windows.Forms.TextBox
    Friend WithEvents lblInfoPrix As System.Windows.Forms.Label
    Friend WithEvents TxtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChkMasqueArticle As System.Windows.Forms.CheckBox

End Class
