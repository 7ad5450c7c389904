<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlOngletParamAffichage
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
        Me.GroupBoxModeAfficahge = New System.Windows.Forms.GroupBox()
        Me.RadioAffichageMensuelQuartJour = New System.Windows.Forms.RadioButton()
        Me.RadioAffichageJournalier = New System.Windows.Forms.RadioButton()
        Me.RadioAffichageMensuel = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboSimpleInteger1 = New galrarix.soltetia.UiLibForm.CboSimpleInteger()
        Me.GroupBoxJeuCouleur = New System.Windows.Forms.GroupBox()
        Me.LinkDefinitionJeuCouleur = New System.Windows.Forms.LinkLabel()
        Me.CtrJeuCouleurs1 = New galrarix.soltetia.UiLibForm.CtrJeuCouleurs()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.txtImmat = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboAgence1 = New galrarix.soltetia.UiLibForm.CboAgence()
        Me.txtMotCle = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BtnFiltrer = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboItemGroupType1 = New galrarix.soltetia.UiLibForm.cboItemGroupType()
        Me.CboItems1 = New galrarix.soltetia.UiLibForm.CboItems()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboChantier1 = New galrarix.soltetia.UiLibForm.CboChantier()
        Me.GroupBoxModeAfficahge.SuspendLayout()
        Me.GroupBoxJeuCouleur.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxModeAfficahge
        '
        Me.GroupBoxModeAfficahge.Controls.Add(Me.RadioAffichageMensuelQuartJour)
        Me.GroupBoxModeAfficahge.Controls.Add(Me.RadioAffichageJournalier)
        Me.GroupBoxModeAfficahge.Controls.Add(Me.RadioAffichageMensuel)
        Me.GroupBoxModeAfficahge.Controls.Add(Me.Label1)
        Me.GroupBoxModeAfficahge.Controls.Add(Me.CboSimpleInteger1)
        Me.GroupBoxModeAfficahge.Location = New System.Drawing.Point(848, 12)
        Me.GroupBoxModeAfficahge.Name = "GroupBoxModeAfficahge"
        Me.GroupBoxModeAfficahge.Size = New System.Drawing.Size(176, 131)
        Me.GroupBoxModeAfficahge.TabIndex = 0
        Me.GroupBoxModeAfficahge.TabStop = False
        Me.GroupBoxModeAfficahge.Text = "Affichage Planning"
        '
        'RadioAffichageMensuelQuartJour
        '
        Me.RadioAffichageMensuelQuartJour.AutoSize = True
        Me.RadioAffichageMensuelQuartJour.Location = New System.Drawing.Point(28, 79)
        Me.RadioAffichageMensuelQuartJour.Name = "RadioAffichageMensuelQuartJour"
        Me.RadioAffichageMensuelQuartJour.Size = New System.Drawing.Size(105, 17)
        Me.RadioAffichageMensuelQuartJour.TabIndex = 6
        Me.RadioAffichageMensuelQuartJour.Text = "Mensuel 1/4 jour"
        Me.RadioAffichageMensuelQuartJour.UseVisualStyleBackColor = True
        Me.RadioAffichageMensuelQuartJour.Visible = False
        '
        'RadioAffichageJournalier
        '
        Me.RadioAffichageJournalier.AutoSize = True
        Me.RadioAffichageJournalier.Location = New System.Drawing.Point(28, 56)
        Me.RadioAffichageJournalier.Name = "RadioAffichageJournalier"
        Me.RadioAffichageJournalier.Size = New System.Drawing.Size(70, 17)
        Me.RadioAffichageJournalier.TabIndex = 1
        Me.RadioAffichageJournalier.Text = "Journalier"
        Me.RadioAffichageJournalier.UseVisualStyleBackColor = True
        Me.RadioAffichageJournalier.Visible = False
        '
        'RadioAffichageMensuel
        '
        Me.RadioAffichageMensuel.AutoSize = True
        Me.RadioAffichageMensuel.Checked = True
        Me.RadioAffichageMensuel.Location = New System.Drawing.Point(104, 56)
        Me.RadioAffichageMensuel.Name = "RadioAffichageMensuel"
        Me.RadioAffichageMensuel.Size = New System.Drawing.Size(65, 17)
        Me.RadioAffichageMensuel.TabIndex = 0
        Me.RadioAffichageMensuel.TabStop = True
        Me.RadioAffichageMensuel.Text = "Mensuel"
        Me.RadioAffichageMensuel.UseVisualStyleBackColor = True
        Me.RadioAffichageMensuel.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Hauteur lignes"
        '
        'CboSimpleInteger1
        '
        Me.CboSimpleInteger1.ListNombreAAfficher = Nothing
        Me.CboSimpleInteger1.Location = New System.Drawing.Point(104, 27)
        Me.CboSimpleInteger1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboSimpleInteger1.Name = "CboSimpleInteger1"
        Me.CboSimpleInteger1.SelectedNombre = 0
        Me.CboSimpleInteger1.Size = New System.Drawing.Size(60, 22)
        Me.CboSimpleInteger1.TabIndex = 5
        '
        'GroupBoxJeuCouleur
        '
        Me.GroupBoxJeuCouleur.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.GroupBoxJeuCouleur.Controls.Add(Me.LinkDefinitionJeuCouleur)
        Me.GroupBoxJeuCouleur.Controls.Add(Me.CtrJeuCouleurs1)
        Me.GroupBoxJeuCouleur.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxJeuCouleur.Name = "GroupBoxJeuCouleur"
        Me.GroupBoxJeuCouleur.Size = New System.Drawing.Size(400, 140)
        Me.GroupBoxJeuCouleur.TabIndex = 7
        Me.GroupBoxJeuCouleur.TabStop = False
        Me.GroupBoxJeuCouleur.Text = "Jeu de couleurs personnalisées"
        '
        'LinkDefinitionJeuCouleur
        '
        Me.LinkDefinitionJeuCouleur.AutoSize = True
        Me.LinkDefinitionJeuCouleur.Location = New System.Drawing.Point(169, 9)
        Me.LinkDefinitionJeuCouleur.Name = "LinkDefinitionJeuCouleur"
        Me.LinkDefinitionJeuCouleur.Size = New System.Drawing.Size(200, 13)
        Me.LinkDefinitionJeuCouleur.TabIndex = 7
        Me.LinkDefinitionJeuCouleur.TabStop = True
        Me.LinkDefinitionJeuCouleur.Text = "Définir un jeu de couleurs personnalisées"
        '
        'CtrJeuCouleurs1
        '
        Me.CtrJeuCouleurs1.AutoSize = True
        Me.CtrJeuCouleurs1.CurrentJeuCouleur = Nothing
        Me.CtrJeuCouleurs1.Location = New System.Drawing.Point(6, 33)
        Me.CtrJeuCouleurs1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrJeuCouleurs1.Name = "CtrJeuCouleurs1"
        Me.CtrJeuCouleurs1.Size = New System.Drawing.Size(378, 96)
        Me.CtrJeuCouleurs1.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Chantier"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtReference)
        Me.GroupBox1.Controls.Add(Me.txtImmat)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.CboAgence1)
        Me.GroupBox1.Controls.Add(Me.txtMotCle)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BtnFiltrer)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CboItemGroupType1)
        Me.GroupBox1.Controls.Add(Me.CboItems1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CboChantier1)
        Me.GroupBox1.Location = New System.Drawing.Point(409, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(433, 140)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Recherche / Filtre"
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(308, 106)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(119, 20)
        Me.txtReference.TabIndex = 28
        '
        'txtImmat
        '
        Me.txtImmat.Location = New System.Drawing.Point(308, 80)
        Me.txtImmat.Name = "txtImmat"
        Me.txtImmat.Size = New System.Drawing.Size(119, 20)
        Me.txtImmat.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(245, 109)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Référence"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(227, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Immatriculation"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Agence"
        '
        'CboAgence1
        '
        Me.CboAgence1.BlockEnvoiEvtCboSelected = False
        Me.CboAgence1.Location = New System.Drawing.Point(59, 25)
        Me.CboAgence1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboAgence1.Name = "CboAgence1"
        Me.CboAgence1.ShowElementAucun = True
        Me.CboAgence1.ShowTousLesElements = False
        Me.CboAgence1.Size = New System.Drawing.Size(161, 23)
        Me.CboAgence1.TabIndex = 19
        '
        'txtMotCle
        '
        Me.txtMotCle.Location = New System.Drawing.Point(308, 54)
        Me.txtMotCle.Name = "txtMotCle"
        Me.txtMotCle.Size = New System.Drawing.Size(119, 20)
        Me.txtMotCle.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(233, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Nom élément"
        '
        'BtnFiltrer
        '
        Me.BtnFiltrer.Location = New System.Drawing.Point(248, 19)
        Me.BtnFiltrer.Name = "BtnFiltrer"
        Me.BtnFiltrer.Size = New System.Drawing.Size(179, 23)
        Me.BtnFiltrer.TabIndex = 16
        Me.BtnFiltrer.Text = "Appliquer le Filtre"
        Me.BtnFiltrer.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Groupe"
        '
        'CboItemGroupType1
        '
        Me.CboItemGroupType1.BlockEnvoiEvtCboSelected = False
        Me.CboItemGroupType1.LibelleElementAucun = "Aucun"
        Me.CboItemGroupType1.Location = New System.Drawing.Point(59, 82)
        Me.CboItemGroupType1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboItemGroupType1.Name = "CboItemGroupType1"
        Me.CboItemGroupType1.ShowElementAucun = False
        Me.CboItemGroupType1.ShowTousLesElements = True
        Me.CboItemGroupType1.Size = New System.Drawing.Size(161, 23)
        Me.CboItemGroupType1.TabIndex = 14
        '
        'CboItems1
        '
        Me.CboItems1.BlockEnvoiEvtCboSelected = False
        Me.CboItems1.IdChantier = 0
        Me.CboItems1.ItemGroupType = 0
        Me.CboItems1.LibelleElementAucun = "Aucun"
        Me.CboItems1.ListAllLienItemChantier = Nothing
        Me.CboItems1.Location = New System.Drawing.Point(59, 111)
        Me.CboItems1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboItems1.ModeClassementItem = CType(2, Short)
        Me.CboItems1.Name = "CboItems1"
        Me.CboItems1.ShowElementAucun = True
        Me.CboItems1.ShowTousLesElements = False
        Me.CboItems1.Size = New System.Drawing.Size(161, 23)
        Me.CboItems1.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Elément"
        '
        'CboChantier1
        '
        Me.CboChantier1.BlockEnvoiEvtCboSelected = False
        Me.CboChantier1.IdAgence = 0
        Me.CboChantier1.Location = New System.Drawing.Point(59, 54)
        Me.CboChantier1.Margin = New System.Windows.Forms.Padding(4)
        Me.CboChantier1.Name = "CboChantier1"
        Me.CboChantier1.ShowElementAucun = True
        Me.CboChantier1.ShowTousLesElements = False
        Me.CboChantier1.Size = New System.Drawing.Size(161, 23)
        Me.CboChantier1.TabIndex = 11
        '
        'CtrlOngletParamAffichage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxJeuCouleur)
        Me.Controls.Add(Me.GroupBoxModeAfficahge)
        Me.Name = "CtrlOngletParamAffichage"
        Me.Size = New System.Drawing.Size(1035, 153)
        Me.GroupBoxModeAfficahge.ResumeLayout(False)
        Me.GroupBoxModeAfficahge.PerformLayout()
        Me.GroupBoxJeuCouleur.ResumeLayout(False)
        Me.GroupBoxJeuCouleur.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxModeAfficahge As GroupBox
    Friend WithEvents RadioAffichageJournalier As RadioButton
    Friend WithEvents RadioAffichageMensuel As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents CboSimpleInteger1 As UiLibForm.CboSimpleInteger
    Friend WithEvents CtrJeuCouleurs1 As UiLibForm.CtrJeuCouleurs
    Friend WithEvents GroupBoxJeuCouleur As GroupBox
    Friend WithEvents LinkDefinitionJeuCouleur As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents CboChantier1 As UiLibForm.CboChantier
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CboItemGroupType1 As UiLibForm.cboItemGroupType
    Friend WithEvents CboItems1 As UiLibForm.CboItems
    Friend WithEvents Label3 As Label
    Friend WithEvents BtnFiltrer As Button
    Friend WithEvents RadioAffichageMensuelQuartJour As RadioButton
    Friend WithEvents txtMotCle As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents CboAgence1 As UiLibForm.CboAgence
    Friend WithEvents txtReference As TextBox
    Friend WithEvents txtImmat As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
End Class
