<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrParamlJeuCouleurs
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
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnCoul1 = New System.Windows.Forms.Button()
        Me.btnCoul6 = New System.Windows.Forms.Button()
        Me.btnCoul5 = New System.Windows.Forms.Button()
        Me.btnCoul4 = New System.Windows.Forms.Button()
        Me.btnCoul3 = New System.Windows.Forms.Button()
        Me.btnCoul2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLibelleCoul1 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul2 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul3 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul4 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul5 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul6 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul7 = New System.Windows.Forms.TextBox()
        Me.txtLibelleCoul8 = New System.Windows.Forms.TextBox()
        Me.btnCoul7 = New System.Windows.Forms.Button()
        Me.btnCoul8 = New System.Windows.Forms.Button()
        Me.ChkStatCoul1 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul5 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul6 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul7 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul8 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul4 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul3 = New System.Windows.Forms.CheckBox()
        Me.ChkStatCoul2 = New System.Windows.Forms.CheckBox()
        Me.txtShadowCoul1 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul2 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul3 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul4 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul5 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul6 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul7 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul8 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblProUniquement = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCoul1
        '
        Me.btnCoul1.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul1.Location = New System.Drawing.Point(296, 18)
        Me.btnCoul1.Name = "btnCoul1"
        Me.btnCoul1.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul1.TabIndex = 0
        Me.btnCoul1.Text = "Couleur 1"
        Me.btnCoul1.UseVisualStyleBackColor = False
        '
        'btnCoul6
        '
        Me.btnCoul6.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul6.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul6.Location = New System.Drawing.Point(296, 163)
        Me.btnCoul6.Name = "btnCoul6"
        Me.btnCoul6.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul6.TabIndex = 1
        Me.btnCoul6.Text = "Couleur 6"
        Me.btnCoul6.UseVisualStyleBackColor = False
        '
        'btnCoul5
        '
        Me.btnCoul5.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul5.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul5.Location = New System.Drawing.Point(296, 134)
        Me.btnCoul5.Name = "btnCoul5"
        Me.btnCoul5.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul5.TabIndex = 2
        Me.btnCoul5.Text = "Couleur 5"
        Me.btnCoul5.UseVisualStyleBackColor = False
        '
        'btnCoul4
        '
        Me.btnCoul4.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul4.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul4.Location = New System.Drawing.Point(296, 105)
        Me.btnCoul4.Name = "btnCoul4"
        Me.btnCoul4.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul4.TabIndex = 3
        Me.btnCoul4.Text = "Couleur 4"
        Me.btnCoul4.UseVisualStyleBackColor = False
        '
        'btnCoul3
        '
        Me.btnCoul3.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul3.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul3.Location = New System.Drawing.Point(296, 76)
        Me.btnCoul3.Name = "btnCoul3"
        Me.btnCoul3.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul3.TabIndex = 4
        Me.btnCoul3.Text = "Couleur 3"
        Me.btnCoul3.UseVisualStyleBackColor = False
        '
        'btnCoul2
        '
        Me.btnCoul2.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul2.Location = New System.Drawing.Point(296, 47)
        Me.btnCoul2.Name = "btnCoul2"
        Me.btnCoul2.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul2.TabIndex = 5
        Me.btnCoul2.Text = "Couleur 2"
        Me.btnCoul2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Désignation"
        '
        'txtLibelleCoul1
        '
        Me.txtLibelleCoul1.Location = New System.Drawing.Point(89, 19)
        Me.txtLibelleCoul1.Name = "txtLibelleCoul1"
        Me.txtLibelleCoul1.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul1.TabIndex = 15
        '
        'txtLibelleCoul2
        '
        Me.txtLibelleCoul2.Location = New System.Drawing.Point(89, 48)
        Me.txtLibelleCoul2.Name = "txtLibelleCoul2"
        Me.txtLibelleCoul2.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul2.TabIndex = 16
        '
        'txtLibelleCoul3
        '
        Me.txtLibelleCoul3.Location = New System.Drawing.Point(89, 77)
        Me.txtLibelleCoul3.Name = "txtLibelleCoul3"
        Me.txtLibelleCoul3.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul3.TabIndex = 17
        '
        'txtLibelleCoul4
        '
        Me.txtLibelleCoul4.Location = New System.Drawing.Point(89, 106)
        Me.txtLibelleCoul4.Name = "txtLibelleCoul4"
        Me.txtLibelleCoul4.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul4.TabIndex = 18
        '
        'txtLibelleCoul5
        '
        Me.txtLibelleCoul5.Location = New System.Drawing.Point(89, 135)
        Me.txtLibelleCoul5.Name = "txtLibelleCoul5"
        Me.txtLibelleCoul5.Size = New System.Drawing.Size(200, 20)
        Me.txtLibelleCoul5.TabIndex = 19
        '
        'txtLibelleCoul6
        '
        Me.txtLibelleCoul6.Location = New System.Drawing.Point(89, 164)
        Me.txtLibelleCoul6.Name = "txtLibelleCoul6"
        Me.txtLibelleCoul6.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul6.TabIndex = 20
        '
        'txtLibelleCoul7
        '
        Me.txtLibelleCoul7.Location = New System.Drawing.Point(89, 193)
        Me.txtLibelleCoul7.Name = "txtLibelleCoul7"
        Me.txtLibelleCoul7.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul7.TabIndex = 21
        '
        'txtLibelleCoul8
        '
        Me.txtLibelleCoul8.Location = New System.Drawing.Point(89, 222)
        Me.txtLibelleCoul8.Name = "txtLibelleCoul8"
        Me.txtLibelleCoul8.Size = New System.Drawing.Size(201, 20)
        Me.txtLibelleCoul8.TabIndex = 22
        '
        'btnCoul7
        '
        Me.btnCoul7.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul7.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul7.Location = New System.Drawing.Point(296, 192)
        Me.btnCoul7.Name = "btnCoul7"
        Me.btnCoul7.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul7.TabIndex = 25
        Me.btnCoul7.Text = "Couleur 7"
        Me.btnCoul7.UseVisualStyleBackColor = False
        '
        'btnCoul8
        '
        Me.btnCoul8.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCoul8.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCoul8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoul8.Location = New System.Drawing.Point(296, 221)
        Me.btnCoul8.Name = "btnCoul8"
        Me.btnCoul8.Size = New System.Drawing.Size(62, 23)
        Me.btnCoul8.TabIndex = 26
        Me.btnCoul8.Text = "Couleur 8"
        Me.btnCoul8.UseVisualStyleBackColor = False
        '
        'ChkStatCoul1
        '
        Me.ChkStatCoul1.AutoSize = True
        Me.ChkStatCoul1.Checked = True
        Me.ChkStatCoul1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul1.Location = New System.Drawing.Point(369, 22)
        Me.ChkStatCoul1.Name = "ChkStatCoul1"
        Me.ChkStatCoul1.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul1.TabIndex = 27
        Me.ChkStatCoul1.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul1.UseVisualStyleBackColor = True
        '
        'ChkStatCoul5
        '
        Me.ChkStatCoul5.AutoSize = True
        Me.ChkStatCoul5.Checked = True
        Me.ChkStatCoul5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul5.Location = New System.Drawing.Point(369, 139)
        Me.ChkStatCoul5.Name = "ChkStatCoul5"
        Me.ChkStatCoul5.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul5.TabIndex = 28
        Me.ChkStatCoul5.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul5.UseVisualStyleBackColor = True
        '
        'ChkStatCoul6
        '
        Me.ChkStatCoul6.AutoSize = True
        Me.ChkStatCoul6.Checked = True
        Me.ChkStatCoul6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul6.Location = New System.Drawing.Point(369, 166)
        Me.ChkStatCoul6.Name = "ChkStatCoul6"
        Me.ChkStatCoul6.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul6.TabIndex = 29
        Me.ChkStatCoul6.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul6.UseVisualStyleBackColor = True
        '
        'ChkStatCoul7
        '
        Me.ChkStatCoul7.AutoSize = True
        Me.ChkStatCoul7.Checked = True
        Me.ChkStatCoul7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul7.Location = New System.Drawing.Point(369, 195)
        Me.ChkStatCoul7.Name = "ChkStatCoul7"
        Me.ChkStatCoul7.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul7.TabIndex = 30
        Me.ChkStatCoul7.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul7.UseVisualStyleBackColor = True
        '
        'ChkStatCoul8
        '
        Me.ChkStatCoul8.AutoSize = True
        Me.ChkStatCoul8.Checked = True
        Me.ChkStatCoul8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul8.Location = New System.Drawing.Point(369, 225)
        Me.ChkStatCoul8.Name = "ChkStatCoul8"
        Me.ChkStatCoul8.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul8.TabIndex = 31
        Me.ChkStatCoul8.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul8.UseVisualStyleBackColor = True
        '
        'ChkStatCoul4
        '
        Me.ChkStatCoul4.AutoSize = True
        Me.ChkStatCoul4.Checked = True
        Me.ChkStatCoul4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul4.Location = New System.Drawing.Point(369, 110)
        Me.ChkStatCoul4.Name = "ChkStatCoul4"
        Me.ChkStatCoul4.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul4.TabIndex = 32
        Me.ChkStatCoul4.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul4.UseVisualStyleBackColor = True
        '
        'ChkStatCoul3
        '
        Me.ChkStatCoul3.AutoSize = True
        Me.ChkStatCoul3.Checked = True
        Me.ChkStatCoul3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul3.Location = New System.Drawing.Point(369, 80)
        Me.ChkStatCoul3.Name = "ChkStatCoul3"
        Me.ChkStatCoul3.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul3.TabIndex = 33
        Me.ChkStatCoul3.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul3.UseVisualStyleBackColor = True
        '
        'ChkStatCoul2
        '
        Me.ChkStatCoul2.AutoSize = True
        Me.ChkStatCoul2.Checked = True
        Me.ChkStatCoul2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkStatCoul2.Location = New System.Drawing.Point(369, 50)
        Me.ChkStatCoul2.Name = "ChkStatCoul2"
        Me.ChkStatCoul2.Size = New System.Drawing.Size(244, 19)
        Me.ChkStatCoul2.TabIndex = 34
        Me.ChkStatCoul2.Text = "Prendre en compte dans les statistiques"
        Me.ChkStatCoul2.UseVisualStyleBackColor = True
        '
        'txtShadowCoul1
        '
        Me.txtShadowCoul1.Location = New System.Drawing.Point(609, 20)
        Me.txtShadowCoul1.Name = "txtShadowCoul1"
        Me.txtShadowCoul1.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul1.TabIndex = 35
        Me.txtShadowCoul1.Visible = False
        '
        'txtShadowCoul2
        '
        Me.txtShadowCoul2.Location = New System.Drawing.Point(609, 50)
        Me.txtShadowCoul2.Name = "txtShadowCoul2"
        Me.txtShadowCoul2.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul2.TabIndex = 36
        Me.txtShadowCoul2.Visible = False
        '
        'txtShadowCoul3
        '
        Me.txtShadowCoul3.Location = New System.Drawing.Point(609, 79)
        Me.txtShadowCoul3.Name = "txtShadowCoul3"
        Me.txtShadowCoul3.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul3.TabIndex = 37
        Me.txtShadowCoul3.Visible = False
        '
        'txtShadowCoul4
        '
        Me.txtShadowCoul4.Location = New System.Drawing.Point(609, 108)
        Me.txtShadowCoul4.Name = "txtShadowCoul4"
        Me.txtShadowCoul4.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul4.TabIndex = 38
        Me.txtShadowCoul4.Visible = False
        '
        'txtShadowCoul5
        '
        Me.txtShadowCoul5.Location = New System.Drawing.Point(609, 136)
        Me.txtShadowCoul5.Name = "txtShadowCoul5"
        Me.txtShadowCoul5.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul5.TabIndex = 39
        Me.txtShadowCoul5.Visible = False
        '
        'txtShadowCoul6
        '
        Me.txtShadowCoul6.Location = New System.Drawing.Point(609, 166)
        Me.txtShadowCoul6.Name = "txtShadowCoul6"
        Me.txtShadowCoul6.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul6.TabIndex = 40
        Me.txtShadowCoul6.Visible = False
        '
        'txtShadowCoul7
        '
        Me.txtShadowCoul7.Location = New System.Drawing.Point(609, 195)
        Me.txtShadowCoul7.Name = "txtShadowCoul7"
        Me.txtShadowCoul7.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul7.TabIndex = 41
        Me.txtShadowCoul7.Visible = False
        '
        'txtShadowCoul8
        '
        Me.txtShadowCoul8.Location = New System.Drawing.Point(609, 224)
        Me.txtShadowCoul8.Name = "txtShadowCoul8"
        Me.txtShadowCoul8.Size = New System.Drawing.Size(33, 20)
        Me.txtShadowCoul8.TabIndex = 42
        Me.txtShadowCoul8.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Désignation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 15)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Désignation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 15)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Désignation"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 15)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Désignation"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 15)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Désignation"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 198)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 15)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Désignation"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 227)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 15)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Désignation"
        '
        'lblProUniquement
        '
        Me.lblProUniquement.AutoSize = True
        Me.lblProUniquement.ForeColor = System.Drawing.Color.Red
        Me.lblProUniquement.Location = New System.Drawing.Point(129, 18)
        Me.lblProUniquement.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProUniquement.Name = "lblProUniquement"
        Me.lblProUniquement.Size = New System.Drawing.Size(147, 15)
        Me.lblProUniquement.TabIndex = 50
        Me.lblProUniquement.Text = "* Version Pro uniquement"
        Me.lblProUniquement.Visible = False
        '
        'CtrParamlJeuCouleurs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProUniquement)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtShadowCoul8)
        Me.Controls.Add(Me.txtShadowCoul7)
        Me.Controls.Add(Me.txtShadowCoul6)
        Me.Controls.Add(Me.txtShadowCoul5)
        Me.Controls.Add(Me.txtShadowCoul4)
        Me.Controls.Add(Me.txtShadowCoul3)
        Me.Controls.Add(Me.txtShadowCoul2)
        Me.Controls.Add(Me.txtShadowCoul1)
        Me.Controls.Add(Me.ChkStatCoul2)
        Me.Controls.Add(Me.ChkStatCoul3)
        Me.Controls.Add(Me.ChkStatCoul4)
        Me.Controls.Add(Me.ChkStatCoul8)
        Me.Controls.Add(Me.ChkStatCoul7)
        Me.Controls.Add(Me.ChkStatCoul6)
        Me.Controls.Add(Me.ChkStatCoul5)
        Me.Controls.Add(Me.ChkStatCoul1)
        Me.Controls.Add(Me.btnCoul8)
        Me.Controls.Add(Me.btnCoul7)
        Me.Controls.Add(Me.txtLibelleCoul8)
        Me.Controls.Add(Me.txtLibelleCoul7)
        Me.Controls.Add(Me.txtLibelleCoul6)
        Me.Controls.Add(Me.txtLibelleCoul5)
        Me.Controls.Add(Me.txtLibelleCoul4)
        Me.Controls.Add(Me.txtLibelleCoul3)
        Me.Controls.Add(Me.txtLibelleCoul2)
        Me.Controls.Add(Me.txtLibelleCoul1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCoul2)
        Me.Controls.Add(Me.btnCoul3)
        Me.Controls.Add(Me.btnCoul4)
        Me.Controls.Add(Me.btnCoul5)
        Me.Controls.Add(Me.btnCoul6)
        Me.Controls.Add(Me.btnCoul1)
        Me.Name = "CtrParamlJeuCouleurs"
        Me.Size = New System.Drawing.Size(652, 279)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents btnCoul1 As Button
    Friend WithEvents btnCoul6 As Button
    Friend WithEvents btnCoul5 As Button
    Friend WithEvents btnCoul4 As Button
    Friend WithEvents btnCoul3 As Button
    Friend WithEvents btnCoul2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLibelleCoul1 As TextBox
    Friend WithEvents txtLibelleCoul2 As TextBox
    Friend WithEvents txtLibelleCoul3 As TextBox
    Friend WithEvents txtLibelleCoul4 As TextBox
    Friend WithEvents txtLibelleCoul5 As TextBox
    Friend WithEvents txtLibelleCoul6 As TextBox
    Friend WithEvents txtLibelleCoul7 As TextBox
    Friend WithEvents txtLibelleCoul8 As TextBox
    Friend WithEvents btnCoul7 As Button
    Friend WithEvents btnCoul8 As Button
    Friend WithEvents ChkStatCoul1 As CheckBox
    Friend WithEvents ChkStatCoul5 As CheckBox
    Friend WithEvents ChkStatCoul6 As CheckBox
    Friend WithEvents ChkStatCoul7 As CheckBox
    Friend WithEvents ChkStatCoul8 As CheckBox
    Friend WithEvents ChkStatCoul4 As CheckBox
    Friend WithEvents ChkStatCoul3 As CheckBox
    Friend WithEvents ChkStatCoul2 As CheckBox
    Friend WithEvents txtShadowCoul1 As TextBox
    Friend WithEvents txtShadowCoul2 As TextBox
    Friend WithEvents txtShadowCoul3 As TextBox
    Friend WithEvents txtShadowCoul4 As TextBox
    Friend WithEvents txtShadowCoul5 As TextBox
    Friend WithEvents txtShadowCoul6 As TextBox
    Friend WithEvents txtShadowCoul7 As TextBox
    Friend WithEvents txtShadowCoul8 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblProUniquement As Label
End Class
