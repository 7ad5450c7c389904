<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMailBugTracking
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDescriptif = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblInfosDemandeur = New System.Windows.Forms.Label()
        Me.txtDemandeurInfosCompl = New System.Windows.Forms.TextBox()
        Me.txtTitre = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblNomFichierJoint = New System.Windows.Forms.Label()
        Me.btnJoindreFichier = New System.Windows.Forms.Button()
        Me.txtDescriptif = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDemandeurEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboCategorieSuiviSoft1 = New galrarix.soltetia.UiLibForm.cboCategorieSuiviSoft()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Type demande"
        '
        'lblDescriptif
        '
        Me.lblDescriptif.AutoSize = True
        Me.lblDescriptif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptif.Location = New System.Drawing.Point(29, 96)
        Me.lblDescriptif.MaximumSize = New System.Drawing.Size(80, 0)
        Me.lblDescriptif.Name = "lblDescriptif"
        Me.lblDescriptif.Size = New System.Drawing.Size(61, 13)
        Me.lblDescriptif.TabIndex = 5
        Me.lblDescriptif.Text = "Descriptif"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(29, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Titre"
        '
        'lblInfosDemandeur
        '
        Me.lblInfosDemandeur.AutoSize = True
        Me.lblInfosDemandeur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfosDemandeur.Location = New System.Drawing.Point(29, 357)
        Me.lblInfosDemandeur.Name = "lblInfosDemandeur"
        Me.lblInfosDemandeur.Size = New System.Drawing.Size(96, 26)
        Me.lblInfosDemandeur.TabIndex = 10
        Me.lblInfosDemandeur.Text = "Votre besoin ou" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "question"
        '
        'txtDemandeurInfosCompl
        '
        Me.txtDemandeurInfosCompl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDemandeurInfosCompl.BackColor = System.Drawing.Color.White
        Me.txtDemandeurInfosCompl.Location = New System.Drawing.Point(136, 345)
        Me.txtDemandeurInfosCompl.MaxLength = 2000
        Me.txtDemandeurInfosCompl.Multiline = True
        Me.txtDemandeurInfosCompl.Name = "txtDemandeurInfosCompl"
        Me.txtDemandeurInfosCompl.Size = New System.Drawing.Size(545, 87)
        Me.txtDemandeurInfosCompl.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtDemandeurInfosCompl, "Saisir ici des informations qui permettront de vous recontacter.")
        '
        'txtTitre
        '
        Me.txtTitre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitre.Location = New System.Drawing.Point(136, 50)
        Me.txtTitre.MaxLength = 200
        Me.txtTitre.Name = "txtTitre"
        Me.txtTitre.Size = New System.Drawing.Size(545, 20)
        Me.txtTitre.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtTitre, "Décrire ici un résumé de l'incident ou de la demande")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblNomFichierJoint
        '
        Me.lblNomFichierJoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNomFichierJoint.AutoSize = True
        Me.lblNomFichierJoint.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblNomFichierJoint.Location = New System.Drawing.Point(312, 444)
        Me.lblNomFichierJoint.Name = "lblNomFichierJoint"
        Me.lblNomFichierJoint.Size = New System.Drawing.Size(60, 13)
        Me.lblNomFichierJoint.TabIndex = 25
        Me.lblNomFichierJoint.Text = "Fichier joint"
        '
        'btnJoindreFichier
        '
        Me.btnJoindreFichier.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnJoindreFichier.Location = New System.Drawing.Point(136, 438)
        Me.btnJoindreFichier.Name = "btnJoindreFichier"
        Me.btnJoindreFichier.Size = New System.Drawing.Size(156, 23)
        Me.btnJoindreFichier.TabIndex = 5
        Me.btnJoindreFichier.Text = "Joindre un fichier"
        Me.ToolTip1.SetToolTip(Me.btnJoindreFichier, "Vous pouvez joindre un fichier complémentaire" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " (copie d'écran du message d'erreur, fichier word décrivant la" & _
        " demande, etc...)")
        Me.btnJoindreFichier.UseVisualStyleBackColor = True
        '
        'txtDescriptif
        '
        Me.txtDescriptif.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescriptif.Location = New System.Drawing.Point(136, 83)
        Me.txtDescriptif.MaxLength = 8000
        Me.txtDescriptif.Multiline = True
        Me.txtDescriptif.Name = "txtDescriptif"
        Me.txtDescriptif.Size = New System.Drawing.Size(545, 213)
        Me.txtDescriptif.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtDescriptif, "Expliquer ici le plus précisément la demande")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtDemandeurEmail
        '
        Me.txtDemandeurEmail.Location = New System.Drawing.Point(136, 314)
        Me.txtDemandeurEmail.Name = "txtDemandeurEmail"
        Me.txtDemandeurEmail.Size = New System.Drawing.Size(319, 20)
        Me.txtDemandeurEmail.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(27, 317)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Votre Email"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(80, 371)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "(optionnel)"
        '
        'CboCategorieSuiviSoft1
        '
        Me.CboCategorieSuiviSoft1.Location = New System.Drawing.Point(136, 16)
        Me.CboCategorieSuiviSoft1.Name = "CboCategorieSuiviSoft1"
        Me.CboCategorieSuiviSoft1.ShowElementAucun = True
        Me.CboCategorieSuiviSoft1.Size = New System.Drawing.Size(227, 23)
        Me.CboCategorieSuiviSoft1.TabIndex = 0
        '
        'CtrlMailBugTracking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDemandeurEmail)
        Me.Controls.Add(Me.txtDescriptif)
        Me.Controls.Add(Me.btnJoindreFichier)
        Me.Controls.Add(Me.lblNomFichierJoint)
        Me.Controls.Add(Me.txtTitre)
        Me.Controls.Add(Me.txtDemandeurInfosCompl)
        Me.Controls.Add(Me.lblInfosDemandeur)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblDescriptif)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboCategorieSuiviSoft1)
        Me.MinimumSize = New System.Drawing.Size(679, 311)
        Me.Name = "CtrlMailBugTracking"
        Me.Size = New System.Drawing.Size(742, 466)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents CboCategorieSuiviSoft1 As cboCategorieSuiviSoft
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDescriptif As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblInfosDemandeur As System.Windows.Forms.Label
    Friend WithEvents txtDemandeurInfosCompl As System.Windows.Forms.TextBox
    Friend WithEvents txtTitre As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblNomFichierJoint As System.Windows.Forms.Label
    Friend WithEvents btnJoindreFichier As System.Windows.Forms.Button
    Friend WithEvents txtDescriptif As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtDemandeurEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
