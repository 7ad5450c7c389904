<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlInstallerModeNetworkVPS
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
        Me.lblTitre = New System.Windows.Forms.Label()
        Me.lblDescriptif = New System.Windows.Forms.Label()
        Me.RadioNetwork = New System.Windows.Forms.RadioButton()
        Me.RadioVPS = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblChxCompte = New System.Windows.Forms.Label()
        Me.btnGereAbonnementVPS = New System.Windows.Forms.Button()
        Me.CboVPSCompteExistant1 = New galrarix.soltetia.UiLibForm.CboVPSCompteExistant()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictNetwork = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictNetwork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitre
        '
        Me.lblTitre.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblTitre.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitre.ForeColor = System.Drawing.Color.White
        Me.lblTitre.Location = New System.Drawing.Point(0, 0)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.lblTitre.Size = New System.Drawing.Size(1100, 49)
        Me.lblTitre.TabIndex = 9
        Me.lblTitre.Text = "Ou voulez-vous héberger vos données ?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblTitre.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblDescriptif
        '
        Me.lblDescriptif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblDescriptif.BackColor = System.Drawing.Color.White
        Me.lblDescriptif.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescriptif.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptif.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDescriptif.Location = New System.Drawing.Point(15, 290)
        Me.lblDescriptif.MinimumSize = New System.Drawing.Size(580, 72)
        Me.lblDescriptif.Name = "lblDescriptif"
        Me.lblDescriptif.Size = New System.Drawing.Size(1064, 187)
        Me.lblDescriptif.TabIndex = 8
        '
        'RadioNetwork
        '
        Me.RadioNetwork.AutoSize = True
        Me.RadioNetwork.BackColor = System.Drawing.Color.White
        Me.RadioNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioNetwork.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.RadioNetwork.Location = New System.Drawing.Point(669, 81)
        Me.RadioNetwork.Name = "RadioNetwork"
        Me.RadioNetwork.Size = New System.Drawing.Size(264, 22)
        Me.RadioNetwork.TabIndex = 7
        Me.RadioNetwork.Text = "Base de données MySQL perso"
        Me.RadioNetwork.UseVisualStyleBackColor = False
        '
        'RadioVPS
        '
        Me.RadioVPS.AutoSize = True
        Me.RadioVPS.BackColor = System.Drawing.Color.White
        Me.RadioVPS.Checked = True
        Me.RadioVPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioVPS.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.RadioVPS.Location = New System.Drawing.Point(120, 81)
        Me.RadioVPS.Name = "RadioVPS"
        Me.RadioVPS.Size = New System.Drawing.Size(180, 22)
        Me.RadioVPS.TabIndex = 13
        Me.RadioVPS.TabStop = True
        Me.RadioVPS.Text = "Hébergement Cloud "
        Me.RadioVPS.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 500.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 368.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblChxCompte, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnGereAbonnementVPS, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CboVPSCompteExistant1, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(15, 227)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 66.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1064, 60)
        Me.TableLayoutPanel1.TabIndex = 20
        '
        'lblChxCompte
        '
        Me.lblChxCompte.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChxCompte.ForeColor = System.Drawing.Color.SaddleBrown
        Me.lblChxCompte.Location = New System.Drawing.Point(4, 13)
        Me.lblChxCompte.Margin = New System.Windows.Forms.Padding(3, 12, 3, 0)
        Me.lblChxCompte.Name = "lblChxCompte"
        Me.lblChxCompte.Size = New System.Drawing.Size(187, 30)
        Me.lblChxCompte.TabIndex = 29
        Me.lblChxCompte.Text = "Hébergement à utiliser "
        Me.lblChxCompte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGereAbonnementVPS
        '
        Me.btnGereAbonnementVPS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnGereAbonnementVPS.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnGereAbonnementVPS.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.btnGereAbonnementVPS.FlatAppearance.BorderSize = 2
        Me.btnGereAbonnementVPS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGreen
        Me.btnGereAbonnementVPS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LawnGreen
        Me.btnGereAbonnementVPS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGereAbonnementVPS.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGereAbonnementVPS.ForeColor = System.Drawing.Color.White
        Me.btnGereAbonnementVPS.Location = New System.Drawing.Point(706, 4)
        Me.btnGereAbonnementVPS.Name = "btnGereAbonnementVPS"
        Me.btnGereAbonnementVPS.Size = New System.Drawing.Size(354, 50)
        Me.btnGereAbonnementVPS.TabIndex = 0
        Me.btnGereAbonnementVPS.Text = ">> Gérer vos hébergements ici <<"
        Me.btnGereAbonnementVPS.UseVisualStyleBackColor = False
        '
        'CboVPSCompteExistant1
        '
        Me.CboVPSCompteExistant1.AddServeurDeBaseFictif = True
        Me.CboVPSCompteExistant1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CboVPSCompteExistant1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVPSCompteExistant1.Location = New System.Drawing.Point(206, 15)
        Me.CboVPSCompteExistant1.Margin = New System.Windows.Forms.Padding(4, 14, 4, 4)
        Me.CboVPSCompteExistant1.MinimumSize = New System.Drawing.Size(0, 23)
        Me.CboVPSCompteExistant1.Name = "CboVPSCompteExistant1"
        Me.CboVPSCompteExistant1.ShowElementAucun = True
        Me.CboVPSCompteExistant1.ShowServeurDeTest = True
        Me.CboVPSCompteExistant1.Size = New System.Drawing.Size(492, 26)
        Me.CboVPSCompteExistant1.TabIndex = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label2.Location = New System.Drawing.Point(129, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(422, 56)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "+  Installation automatique" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+  Aucune connaissance informatique nécessaire" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+  Donn" & _
    "ées accessibles 24h/24 depuis n'importe où" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+  Nombreuses possibilités (Backup, hébergement de secours, ...)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Maroon
        Me.Label1.Location = New System.Drawing.Point(683, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(269, 45)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "-  Connaissances informatiques nécessaires " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-  Le logiciel ne gère pas l'inst" & _
    "allation de la base" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-  La base doit être fonctionnelle et accessible"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(129, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(294, 30)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "-   La vitesse du logiciel dépend de la qualité de votre" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     connexion et de l'hébergement choisi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label4.Location = New System.Drawing.Point(683, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(219, 42)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "+  Logiciel plus rapide" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+  Liberté de configuration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "+  Donn" & _
    "ées hébergées chez vous"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.logo_cloud_bdd_64
        Me.PictureBox1.Location = New System.Drawing.Point(50, 81)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'PictNetwork
        '
        Me.PictNetwork.Image = My.Resources.Resources.logo_mysql_64
        Me.PictNetwork.Location = New System.Drawing.Point(599, 81)
        Me.PictNetwork.Name = "PictNetwork"
        Me.PictNetwork.Size = New System.Drawing.Size(64, 64)
        Me.PictNetwork.TabIndex = 11
        Me.PictNetwork.TabStop = False
        '
        'ctrlInstallerModeNetworkVPS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.RadioVPS)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictNetwork)
        Me.Controls.Add(Me.lblTitre)
        Me.Controls.Add(Me.lblDescriptif)
        Me.Controls.Add(Me.RadioNetwork)
        Me.Name = "ctrlInstallerModeNetworkVPS"
        Me.Size = New System.Drawing.Size(1100, 489)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictNetwork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents lblDescriptif As System.Windows.Forms.Label
    Public WithEvents RadioNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents PictNetwork As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents RadioVPS As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnGereAbonnementVPS As System.Windows.Forms.Button
    Friend WithEvents CboVPSCompteExistant1 As galrarix.soltetia.UiLibForm.CboVPSCompteExistant
    Friend WithEvents lblChxCompte As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
