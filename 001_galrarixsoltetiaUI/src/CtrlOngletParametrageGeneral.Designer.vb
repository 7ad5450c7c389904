<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlOngletParametrageGeneral
    Inherits System.Windows.Forms.UserControl

    'La méthode substituée Dispose du UserControl pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlOngletParametrageGeneral))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CtrlParamGeneral1 = New galrarix.soltetia.UiLibForm.CtrlParamGeneral()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.CtrlParamFacturation1 = New galrarix.soltetia.UiLibForm.CtrlParamFacturation()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblVproAgence = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAgence = New System.Windows.Forms.Button()
        Me.CtrlClient1 = New galrarix.soltetia.UiLibForm.CtrlClient()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkOrdreAlphabetique = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CtrlListBoxOrdreItem1 = New galrarix.soltetia.UiLibForm.CtrlListBoxOrdreItem()
        Me.GroupBoxItemTV = New System.Windows.Forms.GroupBox()
        Me.CtrlItemsTV1 = New galrarix.soltetia.UiLibForm.CtrlItemsTV()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CtrlGenericItemLibelle1 = New galrarix.soltetia.UiLibForm.CtrlParamGenericItemLibelle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.ChkShowCG = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRemarqueContratLoc = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTipOrdreAffichage = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLibelleAssurance = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxItemTV.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1029, 555)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.CtrlParamGeneral1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Paramétrage Général"
        '
        'CtrlParamGeneral1
        '
        Me.CtrlParamGeneral1.AppContext = Nothing
        Me.CtrlParamGeneral1.AutorisePro = False
        Me.CtrlParamGeneral1.Location = New System.Drawing.Point(18, 7)
        Me.CtrlParamGeneral1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlParamGeneral1.Name = "CtrlParamGeneral1"
        Me.CtrlParamGeneral1.Size = New System.Drawing.Size(998, 516)
        Me.CtrlParamGeneral1.TabIndex = 0
        Me.CtrlParamGeneral1.Utilisateurs = Nothing
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.CtrlParamFacturation1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Facturation"
        '
        'CtrlParamFacturation1
        '
        Me.CtrlParamFacturation1.AppContext = Nothing
        Me.CtrlParamFacturation1.AutorisePro = False
        Me.CtrlParamFacturation1.Location = New System.Drawing.Point(17, 18)
        Me.CtrlParamFacturation1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlParamFacturation1.Name = "CtrlParamFacturation1"
        Me.CtrlParamFacturation1.Size = New System.Drawing.Size(998, 505)
        Me.CtrlParamFacturation1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.lblVproAgence)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.btnAgence)
        Me.TabPage3.Controls.Add(Me.CtrlClient1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Vos coordonnées"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Firebrick
        Me.Label3.Location = New System.Drawing.Point(755, 348)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(206, 99)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "* La géolocalisation (plan, itinéraire...) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ne fonctionnera que si les ch" & _
            "amps " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "de localisation sont renseignés" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(" & _
            "rue,cp,ville, coordonnées GPS...)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVproAgence
        '
        Me.lblVproAgence.AutoSize = True
        Me.lblVproAgence.ForeColor = System.Drawing.Color.Red
        Me.lblVproAgence.Location = New System.Drawing.Point(785, 132)
        Me.lblVproAgence.Name = "lblVproAgence"
        Me.lblVproAgence.Size = New System.Drawing.Size(124, 13)
        Me.lblVproAgence.TabIndex = 40
        Me.lblVproAgence.Text = "* version pro uniquement"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Firebrick
        Me.Label2.Location = New System.Drawing.Point(755, 242)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(203, 83)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "* Les coordonnées renseignées ici " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "seront utilisées " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sur le contr" & _
            "at de location"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAgence
        '
        Me.btnAgence.BackColor = System.Drawing.Color.Orange
        Me.btnAgence.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAgence.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnAgence.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAgence.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgence.ForeColor = System.Drawing.SystemColors.Desktop
        Me.btnAgence.Location = New System.Drawing.Point(731, 148)
        Me.btnAgence.Name = "btnAgence"
        Me.btnAgence.Size = New System.Drawing.Size(244, 55)
        Me.btnAgence.TabIndex = 1
        Me.btnAgence.Text = "Vos Agences"
        Me.btnAgence.UseVisualStyleBackColor = False
        '
        'CtrlClient1
        '
        Me.CtrlClient1.AppContext = Nothing
        Me.CtrlClient1.AutorisePro = False
        Me.CtrlClient1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CtrlClient1.CurrentClient = Nothing
        Me.CtrlClient1.estUserLogiciel = False
        Me.CtrlClient1.Location = New System.Drawing.Point(6, 6)
        Me.CtrlClient1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 40)
        Me.CtrlClient1.Name = "CtrlClient1"
        Me.CtrlClient1.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.CtrlClient1.Size = New System.Drawing.Size(1008, 517)
        Me.CtrlClient1.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.GroupBox2)
        Me.TabPage5.Controls.Add(Me.GroupBoxItemTV)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Eléments loués"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkOrdreAlphabetique)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.CtrlListBoxOrdreItem1)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(312, 496)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ordre d'affichage des éléments dans le planning"
        '
        'chkOrdreAlphabetique
        '
        Me.chkOrdreAlphabetique.AutoSize = True
        Me.chkOrdreAlphabetique.Location = New System.Drawing.Point(18, 24)
        Me.chkOrdreAlphabetique.Name = "chkOrdreAlphabetique"
        Me.chkOrdreAlphabetique.Size = New System.Drawing.Size(172, 17)
        Me.chkOrdreAlphabetique.TabIndex = 2
        Me.chkOrdreAlphabetique.Text = "Classer par Ordre Alphabetique"
        Me.chkOrdreAlphabetique.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.galrarix.soltetia.UI.My.Resources.Resources.aide_32
        Me.PictureBox1.Location = New System.Drawing.Point(280, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        Me.ToolTipOrdreAffichage.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'CtrlListBoxOrdreItem1
        '
        Me.CtrlListBoxOrdreItem1.AppContext = Nothing
        Me.CtrlListBoxOrdreItem1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CtrlListBoxOrdreItem1.ItemGroupTypes = Nothing
        Me.CtrlListBoxOrdreItem1.Location = New System.Drawing.Point(18, 56)
        Me.CtrlListBoxOrdreItem1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlListBoxOrdreItem1.MinimumSize = New System.Drawing.Size(256, 275)
        Me.CtrlListBoxOrdreItem1.ModeClassementItem = CType(1, Short)
        Me.CtrlListBoxOrdreItem1.Name = "CtrlListBoxOrdreItem1"
        Me.CtrlListBoxOrdreItem1.Size = New System.Drawing.Size(279, 433)
        Me.CtrlListBoxOrdreItem1.TabIndex = 0
        Me.ToolTipOrdreAffichage.SetToolTip(Me.CtrlListBoxOrdreItem1, "Pour déplacer les éléments, cliquez avec la souris sur l'élément à déplacer sans " & _
        "relacher le bouton de la souris." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Placer le à l'endroit désiré puis relacher " & _
        "le bouton de la souris (Drag n Drop).")
        Me.CtrlListBoxOrdreItem1.VPro = False
        '
        'GroupBoxItemTV
        '
        Me.GroupBoxItemTV.Controls.Add(Me.CtrlItemsTV1)
        Me.GroupBoxItemTV.Location = New System.Drawing.Point(355, 27)
        Me.GroupBoxItemTV.Name = "GroupBoxItemTV"
        Me.GroupBoxItemTV.Size = New System.Drawing.Size(255, 144)
        Me.GroupBoxItemTV.TabIndex = 22
        Me.GroupBoxItemTV.TabStop = False
        Me.GroupBoxItemTV.Text = "Types éléments à afficher dans le planning"
        '
        'CtrlItemsTV1
        '
        Me.CtrlItemsTV1.AfficheAccessoire = True
        Me.CtrlItemsTV1.AfficheNodeTousLesElements = False
        Me.CtrlItemsTV1.AfficherUniquementGroupItem = False
        Me.CtrlItemsTV1.AfficherUniquementItemDisplayed = True
        Me.CtrlItemsTV1.AppContext = Nothing
        Me.CtrlItemsTV1.AutorisePro = False
        Me.CtrlItemsTV1.CurrentChantier = Nothing
        Me.CtrlItemsTV1.InterdireModifTV = False
        Me.CtrlItemsTV1.ItemGroupTypes = Nothing
        Me.CtrlItemsTV1.Location = New System.Drawing.Point(13, 19)
        Me.CtrlItemsTV1.lstRestrictionIdItemInTV = Nothing
        Me.CtrlItemsTV1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlItemsTV1.Name = "CtrlItemsTV1"
        Me.CtrlItemsTV1.Size = New System.Drawing.Size(233, 118)
        Me.CtrlItemsTV1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CtrlGenericItemLibelle1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(627, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 446)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Paramétrage Généric Item"
        Me.GroupBox1.Visible = False
        '
        'CtrlGenericItemLibelle1
        '
        Me.CtrlGenericItemLibelle1.AutorisePro = False
        Me.CtrlGenericItemLibelle1.CurrentGenericItemLibelle = Nothing
        Me.CtrlGenericItemLibelle1.Location = New System.Drawing.Point(6, 19)
        Me.CtrlGenericItemLibelle1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlGenericItemLibelle1.Name = "CtrlGenericItemLibelle1"
        Me.CtrlGenericItemLibelle1.Size = New System.Drawing.Size(373, 296)
        Me.CtrlGenericItemLibelle1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label1.Location = New System.Drawing.Point(37, 332)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(342, 93)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Paramétrage de l'item générique :" & Global.Microsoft.VisualBasic.ChrW(160) & " Renseigner ici" & _
            " le libellé de chaque propriétés qui sera à utiliser." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Une fois c" & _
            "es libellés définis, vous pourrez utiliser l'item générique comme tout autre item" & _
            "."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me.txtLibelleAssurance)
        Me.TabPage7.Controls.Add(Me.Label5)
        Me.TabPage7.Controls.Add(Me.ChkShowCG)
        Me.TabPage7.Controls.Add(Me.Label4)
        Me.TabPage7.Controls.Add(Me.txtRemarqueContratLoc)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage7.TabIndex = 5
        Me.TabPage7.Text = "Contrat Location"
        '
        'ChkShowCG
        '
        Me.ChkShowCG.AutoSize = True
        Me.ChkShowCG.Location = New System.Drawing.Point(19, 31)
        Me.ChkShowCG.Name = "ChkShowCG"
        Me.ChkShowCG.Size = New System.Drawing.Size(181, 17)
        Me.ChkShowCG.TabIndex = 3
        Me.ChkShowCG.Text = "Afficher les Conditions Générales"
        Me.ChkShowCG.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Remarque par défaut"
        '
        'txtRemarqueContratLoc
        '
        Me.txtRemarqueContratLoc.Location = New System.Drawing.Point(129, 70)
        Me.txtRemarqueContratLoc.Multiline = True
        Me.txtRemarqueContratLoc.Name = "txtRemarqueContratLoc"
        Me.txtRemarqueContratLoc.Size = New System.Drawing.Size(866, 115)
        Me.txtRemarqueContratLoc.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Jours Fériés"
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1021, 529)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "A venir"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ToolTipOrdreAffichage
        '
        Me.ToolTipOrdreAffichage.AutoPopDelay = 10000
        Me.ToolTipOrdreAffichage.InitialDelay = 500
        Me.ToolTipOrdreAffichage.IsBalloon = True
        Me.ToolTipOrdreAffichage.ReshowDelay = 100
        Me.ToolTipOrdreAffichage.ToolTipTitle = "Aide "
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 199)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 18)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Libellé assurance"
        '
        'txtLibelleAssurance
        '
        Me.txtLibelleAssurance.Location = New System.Drawing.Point(129, 196)
        Me.txtLibelleAssurance.MaxLength = 250
        Me.txtLibelleAssurance.Name = "txtLibelleAssurance"
        Me.txtLibelleAssurance.Size = New System.Drawing.Size(322, 20)
        Me.txtLibelleAssurance.TabIndex = 5
        Me.txtLibelleAssurance.Text = "Assurance"
        '
        'CtrlOngletParametrageGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "CtrlOngletParametrageGeneral"
        Me.Size = New System.Drawing.Size(1035, 561)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxItemTV.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents CtrlParamGeneral1 As galrarix.soltetia.UiLibForm.CtrlParamGeneral
    Public WithEvents CtrlClient1 As galrarix.soltetia.UiLibForm.CtrlClient
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CtrlGenericItemLibelle1 As galrarix.soltetia.UiLibForm.CtrlParamGenericItemLibelle
    Public WithEvents CtrlParamFacturation1 As galrarix.soltetia.UiLibForm.CtrlParamFacturation
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxItemTV As System.Windows.Forms.GroupBox
    Public WithEvents CtrlItemsTV1 As galrarix.soltetia.UiLibForm.CtrlItemsTV
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CtrlListBoxOrdreItem1 As galrarix.soltetia.UiLibForm.CtrlListBoxOrdreItem
    Friend WithEvents ToolTipOrdreAffichage As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAgence As System.Windows.Forms.Button
    Friend WithEvents lblVproAgence As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkOrdreAlphabetique As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents ChkShowCG As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRemarqueContratLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleAssurance As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
