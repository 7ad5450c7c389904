Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlFactures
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSupprimer = New System.Windows.Forms.Button()
        Me.btnModifier = New System.Windows.Forms.Button()
        Me.btnAjouter = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkOnlyNonSoldee = New System.Windows.Forms.CheckBox()
        Me.ChkOnlyExerciceCourant = New System.Windows.Forms.CheckBox()
        Me.ChkOnlyDerniereFacture = New System.Windows.Forms.CheckBox()
        Me.CboFactureType1 = New galrarix.soltetia.UiLibForm.CboFactureType()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumFacture = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboClient1 = New galrarix.soltetia.UiLibForm.CboClient()
        Me.DTP_PeriodeFin = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.DTP_PeriodeDebut = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnChercher = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BtnPrint = New System.Windows.Forms.Button()
        Me.btnAddReglement = New System.Windows.Forms.Button()
        Me.btnTransfertDevisEnFacture = New System.Windows.Forms.Button()
        Me.btnDupliquerFacture = New System.Windows.Forms.Button()
        Me.btnExportViewer = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.GreenYellow
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(22, 124)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 45
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(987, 424)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.VirtualMode = True
        '
        'btnSupprimer
        '
        Me.btnSupprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupprimer.Enabled = False
        Me.btnSupprimer.Image = My.Resources.Resources.cancel_16
        Me.btnSupprimer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSupprimer.Location = New System.Drawing.Point(1025, 234)
        Me.btnSupprimer.Name = "btnSupprimer"
        Me.btnSupprimer.Size = New System.Drawing.Size(152, 30)
        Me.btnSupprimer.TabIndex = 3
        Me.btnSupprimer.Text = "Supprimer"
        Me.btnSupprimer.UseVisualStyleBackColor = True
        '
        'btnModifier
        '
        Me.btnModifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModifier.Enabled = False
        Me.btnModifier.Image = My.Resources.Resources.iconCrayon_16
        Me.btnModifier.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnModifier.Location = New System.Drawing.Point(1026, 198)
        Me.btnModifier.Name = "btnModifier"
        Me.btnModifier.Size = New System.Drawing.Size(151, 30)
        Me.btnModifier.TabIndex = 2
        Me.btnModifier.Text = "Modifier"
        Me.btnModifier.UseVisualStyleBackColor = True
        '
        'btnAjouter
        '
        Me.btnAjouter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAjouter.Image = My.Resources.Resources.add_16
        Me.btnAjouter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAjouter.Location = New System.Drawing.Point(1026, 162)
        Me.btnAjouter.Name = "btnAjouter"
        Me.btnAjouter.Size = New System.Drawing.Size(151, 30)
        Me.btnAjouter.TabIndex = 1
        Me.btnAjouter.Text = "Ajouter"
        Me.btnAjouter.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ChkOnlyNonSoldee)
        Me.GroupBox1.Controls.Add(Me.ChkOnlyExerciceCourant)
        Me.GroupBox1.Controls.Add(Me.ChkOnlyDerniereFacture)
        Me.GroupBox1.Controls.Add(Me.CboFactureType1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtNumFacture)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CboClient1)
        Me.GroupBox1.Controls.Add(Me.DTP_PeriodeFin)
        Me.GroupBox1.Controls.Add(Me.DTP_PeriodeDebut)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(987, 101)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtre"
        '
        'ChkOnlyNonSoldee
        '
        Me.ChkOnlyNonSoldee.AutoSize = True
        Me.ChkOnlyNonSoldee.Location = New System.Drawing.Point(545, 23)
        Me.ChkOnlyNonSoldee.Name = "ChkOnlyNonSoldee"
        Me.ChkOnlyNonSoldee.Size = New System.Drawing.Size(164, 19)
        Me.ChkOnlyNonSoldee.TabIndex = 12
        Me.ChkOnlyNonSoldee.Text = "Uniquement non soldées"
        Me.ChkOnlyNonSoldee.UseVisualStyleBackColor = True
        '
        'ChkOnlyExerciceCourant
        '
        Me.ChkOnlyExerciceCourant.AutoSize = True
        Me.ChkOnlyExerciceCourant.Location = New System.Drawing.Point(545, 46)
        Me.ChkOnlyExerciceCourant.Name = "ChkOnlyExerciceCourant"
        Me.ChkOnlyExerciceCourant.Size = New System.Drawing.Size(188, 19)
        Me.ChkOnlyExerciceCourant.TabIndex = 11
        Me.ChkOnlyExerciceCourant.Text = "Uniquement Exercice courant"
        Me.ChkOnlyExerciceCourant.UseVisualStyleBackColor = True
        '
        'ChkOnlyDerniereFacture
        '
        Me.ChkOnlyDerniereFacture.AutoSize = True
        Me.ChkOnlyDerniereFacture.Checked = True
        Me.ChkOnlyDerniereFacture.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOnlyDerniereFacture.Location = New System.Drawing.Point(545, 68)
        Me.ChkOnlyDerniereFacture.Name = "ChkOnlyDerniereFacture"
        Me.ChkOnlyDerniereFacture.Size = New System.Drawing.Size(201, 19)
        Me.ChkOnlyDerniereFacture.TabIndex = 10
        Me.ChkOnlyDerniereFacture.Text = "Limiter aux 30 derniers résultats"
        Me.ChkOnlyDerniereFacture.UseVisualStyleBackColor = True
        '
        'CboFactureType1
        '
        Me.CboFactureType1.FactureTypes = Nothing
        Me.CboFactureType1.Location = New System.Drawing.Point(309, 68)
        Me.CboFactureType1.Name = "CboFactureType1"
        Me.CboFactureType1.ShowElementAucun = True
        Me.CboFactureType1.ShowTousLesElements = False
        Me.CboFactureType1.Size = New System.Drawing.Size(201, 23)
        Me.CboFactureType1.TabIndex = 9
        Me.CboFactureType1.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(232, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Type Facture"
        Me.Label5.Visible = False
        '
        'txtNumFacture
        '
        Me.txtNumFacture.Location = New System.Drawing.Point(309, 42)
        Me.txtNumFacture.Name = "txtNumFacture"
        Me.txtNumFacture.Size = New System.Drawing.Size(201, 20)
        Me.txtNumFacture.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(244, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "N° Facture"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(269, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Client"
        '
        'CboClient1
        '
        Me.CboClient1.Location = New System.Drawing.Point(309, 16)
        Me.CboClient1.Name = "CboClient1"
        Me.CboClient1.ShowElementAucun = True
        Me.CboClient1.ShowTousLesElements = False
        Me.CboClient1.Size = New System.Drawing.Size(201, 23)
        Me.CboClient1.TabIndex = 4
        '
        'DTP_PeriodeFin
        '
        Me.DTP_PeriodeFin.DTP_DateWidth = 0
        Me.DTP_PeriodeFin.DTP_TimeWidth = 0
        Me.DTP_PeriodeFin.Location = New System.Drawing.Point(86, 41)
        Me.DTP_PeriodeFin.ModeDateSeule = False
        Me.DTP_PeriodeFin.ModeHeureSeul = False
        Me.DTP_PeriodeFin.Name = "DTP_PeriodeFin"
        Me.DTP_PeriodeFin.ShowUpDownDate = False
        Me.DTP_PeriodeFin.ShowUpDownTime = True
        Me.DTP_PeriodeFin.Size = New System.Drawing.Size(122, 22)
        Me.DTP_PeriodeFin.TabIndex = 3
        Me.DTP_PeriodeFin.TypeFormatDate = Nothing
        Me.DTP_PeriodeFin.TypeFormatTime = Nothing
        '
        'DTP_PeriodeDebut
        '
        Me.DTP_PeriodeDebut.DTP_DateWidth = 0
        Me.DTP_PeriodeDebut.DTP_TimeWidth = 0
        Me.DTP_PeriodeDebut.Location = New System.Drawing.Point(88, 16)
        Me.DTP_PeriodeDebut.ModeDateSeule = False
        Me.DTP_PeriodeDebut.ModeHeureSeul = False
        Me.DTP_PeriodeDebut.Name = "DTP_PeriodeDebut"
        Me.DTP_PeriodeDebut.ShowUpDownDate = False
        Me.DTP_PeriodeDebut.ShowUpDownTime = True
        Me.DTP_PeriodeDebut.Size = New System.Drawing.Size(122, 22)
        Me.DTP_PeriodeDebut.TabIndex = 2
        Me.DTP_PeriodeDebut.TypeFormatDate = Nothing
        Me.DTP_PeriodeDebut.TypeFormatTime = Nothing
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(61, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "au"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Du"
        '
        'btnChercher
        '
        Me.btnChercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChercher.Image = My.Resources.Resources.jumelles_16
        Me.btnChercher.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChercher.Location = New System.Drawing.Point(1026, 50)
        Me.btnChercher.Name = "btnChercher"
        Me.btnChercher.Size = New System.Drawing.Size(149, 40)
        Me.btnChercher.TabIndex = 5
        Me.btnChercher.Text = "Appliquer le filtre"
        Me.btnChercher.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'BtnPrint
        '
        Me.BtnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPrint.Image = My.Resources.Resources.imprimante_16
        Me.BtnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrint.Location = New System.Drawing.Point(1025, 390)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(152, 33)
        Me.BtnPrint.TabIndex = 6
        Me.BtnPrint.Text = "Imprimer"
        Me.BtnPrint.UseVisualStyleBackColor = True
        '
        'btnAddReglement
        '
        Me.btnAddReglement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddReglement.Image = My.Resources.Resources.argent_16
        Me.btnAddReglement.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddReglement.Location = New System.Drawing.Point(1025, 354)
        Me.btnAddReglement.Name = "btnAddReglement"
        Me.btnAddReglement.Size = New System.Drawing.Size(152, 30)
        Me.btnAddReglement.TabIndex = 7
        Me.btnAddReglement.Text = "    Ajouter Règlement"
        Me.btnAddReglement.UseVisualStyleBackColor = True
        '
        'btnTransfertDevisEnFacture
        '
        Me.btnTransfertDevisEnFacture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTransfertDevisEnFacture.Image = My.Resources.Resources.text_dropcaps
        Me.btnTransfertDevisEnFacture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTransfertDevisEnFacture.Location = New System.Drawing.Point(1025, 318)
        Me.btnTransfertDevisEnFacture.Name = "btnTransfertDevisEnFacture"
        Me.btnTransfertDevisEnFacture.Size = New System.Drawing.Size(152, 30)
        Me.btnTransfertDevisEnFacture.TabIndex = 8
        Me.btnTransfertDevisEnFacture.Text = "    Convertir en facture"
        Me.btnTransfertDevisEnFacture.UseVisualStyleBackColor = True
        '
        'btnDupliquerFacture
        '
        Me.btnDupliquerFacture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDupliquerFacture.Image = My.Resources.Resources.dupliquer_16
        Me.btnDupliquerFacture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDupliquerFacture.Location = New System.Drawing.Point(1025, 282)
        Me.btnDupliquerFacture.Name = "btnDupliquerFacture"
        Me.btnDupliquerFacture.Size = New System.Drawing.Size(152, 30)
        Me.btnDupliquerFacture.TabIndex = 9
        Me.btnDupliquerFacture.Text = "    Dupliquer"
        Me.btnDupliquerFacture.UseVisualStyleBackColor = True
        '
        'btnExportViewer
        '
        Me.btnExportViewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportViewer.Image = My.Resources.Resources.page_excel
        Me.btnExportViewer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportViewer.Location = New System.Drawing.Point(1025, 429)
        Me.btnExportViewer.Name = "btnExportViewer"
        Me.btnExportViewer.Size = New System.Drawing.Size(152, 36)
        Me.btnExportViewer.TabIndex = 10
        Me.btnExportViewer.Text = "Exporter"
        Me.btnExportViewer.UseVisualStyleBackColor = True
        '
        'CtrlFactures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnExportViewer)
        Me.Controls.Add(Me.btnDupliquerFacture)
        Me.Controls.Add(Me.btnTransfertDevisEnFacture)
        Me.Controls.Add(Me.btnAddReglement)
        Me.Controls.Add(Me.BtnPrint)
        Me.Controls.Add(Me.btnChercher)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSupprimer)
        Me.Controls.Add(Me.btnModifier)
        Me.Controls.Add(Me.btnAjouter)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "CtrlFactures"
        Me.Size = New System.Drawing.Size(1191, 560)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnAjouter As System.Windows.Forms.Button
    Friend WithEvents btnModifier As System.Windows.Forms.Button
    Friend WithEvents btnSupprimer As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboClient1 As galrarix.soltetia.UiLibForm.CboClient
    Friend WithEvents DTP_PeriodeFin As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents DTP_PeriodeDebut As galrarix.soltetia.UiLibForm.CtrlDateTimePiker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnChercher As System.Windows.Forms.Button
    Friend WithEvents txtNumFacture As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboFactureType1 As galrarix.soltetia.UiLibForm.CboFactureType
    Friend WithEvents BtnPrint As System.Windows.Forms.Button
    Friend WithEvents btnAddReglement As System.Windows.Forms.Button
    Friend WithEvents ChkOnlyExerciceCourant As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOnlyDerniereFacture As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOnlyNonSoldee As System.Windows.Forms.CheckBox
    Friend WithEvents btnTransfertDevisEnFacture As System.Windows.Forms.Button
    Friend WithEvents btnDupliquerFacture As Button
    Friend WithEvents btnExportViewer As Button
End Class
