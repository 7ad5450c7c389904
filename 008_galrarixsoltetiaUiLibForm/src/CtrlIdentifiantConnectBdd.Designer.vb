<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlIdentifiantConnectBdd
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtBddName = New System.Windows.Forms.TextBox()
        Me.lblBddName = New System.Windows.Forms.Label()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.PictStatutConectBdd = New System.Windows.Forms.PictureBox()
        Me.lblMessErrorConnection = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictStatutConectBdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkSSL)
        Me.GroupBox2.Controls.Add(Me.txtBddName)
        Me.GroupBox2.Controls.Add(Me.lblBddName)
        Me.GroupBox2.Controls.Add(Me.btnTestConnection)
        Me.GroupBox2.Controls.Add(Me.PictStatutConectBdd)
        Me.GroupBox2.Controls.Add(Me.lblMessErrorConnection)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtPort)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtPassword)
        Me.GroupBox2.Controls.Add(Me.txtUserName)
        Me.GroupBox2.Controls.Add(Me.txtServer)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 262)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Paramètre de connection à la Base de données "
        '
        'txtBddName
        '
        Me.txtBddName.Enabled = False
        Me.txtBddName.Location = New System.Drawing.Point(182, 59)
        Me.txtBddName.Name = "txtBddName"
        Me.txtBddName.Size = New System.Drawing.Size(247, 20)
        Me.txtBddName.TabIndex = 21
        Me.txtBddName.Text = "md_locaplan5"
        '
        'lblBddName
        '
        Me.lblBddName.AutoSize = True
        Me.lblBddName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBddName.Location = New System.Drawing.Point(22, 62)
        Me.lblBddName.Name = "lblBddName"
        Me.lblBddName.Size = New System.Drawing.Size(105, 13)
        Me.lblBddName.TabIndex = 20
        Me.lblBddName.Text = "Base de données"
        '
        'btnTestConnection
        '
        Me.btnTestConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnection.ForeColor = System.Drawing.Color.DodgerBlue
        Me.btnTestConnection.Location = New System.Drawing.Point(246, 137)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(183, 29)
        Me.btnTestConnection.TabIndex = 19
        Me.btnTestConnection.Text = "Tester la connection" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnTestConnection.UseVisualStyleBackColor = True
        '
        'PictStatutConectBdd
        '
        Me.PictStatutConectBdd.InitialImage = Nothing
        Me.PictStatutConectBdd.Location = New System.Drawing.Point(356, 187)
        Me.PictStatutConectBdd.Name = "PictStatutConectBdd"
        Me.PictStatutConectBdd.Size = New System.Drawing.Size(32, 32)
        Me.PictStatutConectBdd.TabIndex = 18
        Me.PictStatutConectBdd.TabStop = False
        '
        'lblMessErrorConnection
        '
        Me.lblMessErrorConnection.AutoSize = True
        Me.lblMessErrorConnection.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessErrorConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessErrorConnection.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblMessErrorConnection.Location = New System.Drawing.Point(22, 186)
        Me.lblMessErrorConnection.MaximumSize = New System.Drawing.Size(310, 60)
        Me.lblMessErrorConnection.MinimumSize = New System.Drawing.Size(310, 20)
        Me.lblMessErrorConnection.Name = "lblMessErrorConnection"
        Me.lblMessErrorConnection.Size = New System.Drawing.Size(310, 20)
        Me.lblMessErrorConnection.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Mot de passe"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Nom d'utilisateur"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(182, 137)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(58, 20)
        Me.txtPort.TabIndex = 7
        Me.txtPort.Text = "3306"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Port"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Adresse du Serveur"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(182, 111)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(247, 20)
        Me.txtPassword.TabIndex = 12
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(182, 85)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(247, 20)
        Me.txtUserName.TabIndex = 11
        Me.txtUserName.Text = "root"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(182, 33)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(247, 20)
        Me.txtServer.TabIndex = 9
        Me.txtServer.Text = "localhost"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'chkSSL
        '
        Me.chkSSL.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkSSL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSSL.Location = New System.Drawing.Point(23, 163)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(173, 24)
        Me.chkSSL.TabIndex = 22
        Me.chkSSL.Text = "SSL"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'CtrlIdentifiantConnectBdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "CtrlIdentifiantConnectBdd"
        Me.Size = New System.Drawing.Size(502, 287)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictStatutConectBdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblMessErrorConnection As System.Windows.Forms.Label
    Friend WithEvents PictStatutConectBdd As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Public WithEvents txtBddName As System.Windows.Forms.TextBox
    Friend WithEvents lblBddName As System.Windows.Forms.Label
    Friend WithEvents chkSSL As CheckBox
End Class
