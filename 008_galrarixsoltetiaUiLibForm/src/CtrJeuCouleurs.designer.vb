<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrJeuCouleurs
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblCoul1 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.txtShadowCoul1 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul2 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul3 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul4 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul5 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul6 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul7 = New System.Windows.Forms.TextBox()
        Me.txtShadowCoul8 = New System.Windows.Forms.TextBox()
        Me.lblCoul2 = New System.Windows.Forms.Label()
        Me.lblCoul3 = New System.Windows.Forms.Label()
        Me.lblCoul4 = New System.Windows.Forms.Label()
        Me.lblCoul5 = New System.Windows.Forms.Label()
        Me.lblCoul6 = New System.Windows.Forms.Label()
        Me.lblCoul7 = New System.Windows.Forms.Label()
        Me.lblCoul8 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(204, 27)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox6.TabIndex = 8
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(204, 3)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox5.TabIndex = 9
        Me.PictureBox5.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(12, 75)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox4.TabIndex = 10
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(12, 51)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        '
        'lblCoul1
        '
        Me.lblCoul1.AutoSize = True
        Me.lblCoul1.Location = New System.Drawing.Point(68, 4)
        Me.lblCoul1.Name = "lblCoul1"
        Me.lblCoul1.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul1.TabIndex = 13
        Me.lblCoul1.Text = "Désignation"
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(204, 51)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox7.TabIndex = 23
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(204, 75)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(50, 18)
        Me.PictureBox8.TabIndex = 24
        Me.PictureBox8.TabStop = False
        '
        'txtShadowCoul1
        '
        Me.txtShadowCoul1.Location = New System.Drawing.Point(137, 1)
        Me.txtShadowCoul1.Name = "txtShadowCoul1"
        Me.txtShadowCoul1.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul1.TabIndex = 35
        Me.txtShadowCoul1.Visible = False
        '
        'txtShadowCoul2
        '
        Me.txtShadowCoul2.Location = New System.Drawing.Point(137, 25)
        Me.txtShadowCoul2.Name = "txtShadowCoul2"
        Me.txtShadowCoul2.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul2.TabIndex = 36
        Me.txtShadowCoul2.Visible = False
        '
        'txtShadowCoul3
        '
        Me.txtShadowCoul3.Location = New System.Drawing.Point(137, 49)
        Me.txtShadowCoul3.Name = "txtShadowCoul3"
        Me.txtShadowCoul3.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul3.TabIndex = 37
        Me.txtShadowCoul3.Visible = False
        '
        'txtShadowCoul4
        '
        Me.txtShadowCoul4.Location = New System.Drawing.Point(137, 73)
        Me.txtShadowCoul4.Name = "txtShadowCoul4"
        Me.txtShadowCoul4.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul4.TabIndex = 38
        Me.txtShadowCoul4.Visible = False
        '
        'txtShadowCoul5
        '
        Me.txtShadowCoul5.Location = New System.Drawing.Point(329, 1)
        Me.txtShadowCoul5.Name = "txtShadowCoul5"
        Me.txtShadowCoul5.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul5.TabIndex = 39
        Me.txtShadowCoul5.Visible = False
        '
        'txtShadowCoul6
        '
        Me.txtShadowCoul6.Location = New System.Drawing.Point(329, 25)
        Me.txtShadowCoul6.Name = "txtShadowCoul6"
        Me.txtShadowCoul6.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul6.TabIndex = 40
        Me.txtShadowCoul6.Visible = False
        '
        'txtShadowCoul7
        '
        Me.txtShadowCoul7.Location = New System.Drawing.Point(329, 49)
        Me.txtShadowCoul7.Name = "txtShadowCoul7"
        Me.txtShadowCoul7.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul7.TabIndex = 41
        Me.txtShadowCoul7.Visible = False
        '
        'txtShadowCoul8
        '
        Me.txtShadowCoul8.Location = New System.Drawing.Point(329, 73)
        Me.txtShadowCoul8.Name = "txtShadowCoul8"
        Me.txtShadowCoul8.Size = New System.Drawing.Size(54, 20)
        Me.txtShadowCoul8.TabIndex = 42
        Me.txtShadowCoul8.Visible = False
        '
        'lblCoul2
        '
        Me.lblCoul2.AutoSize = True
        Me.lblCoul2.Location = New System.Drawing.Point(68, 28)
        Me.lblCoul2.Name = "lblCoul2"
        Me.lblCoul2.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul2.TabIndex = 43
        Me.lblCoul2.Text = "Désignation"
        '
        'lblCoul3
        '
        Me.lblCoul3.AutoSize = True
        Me.lblCoul3.Location = New System.Drawing.Point(68, 52)
        Me.lblCoul3.Name = "lblCoul3"
        Me.lblCoul3.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul3.TabIndex = 44
        Me.lblCoul3.Text = "Désignation"
        '
        'lblCoul4
        '
        Me.lblCoul4.AutoSize = True
        Me.lblCoul4.Location = New System.Drawing.Point(68, 76)
        Me.lblCoul4.Name = "lblCoul4"
        Me.lblCoul4.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul4.TabIndex = 45
        Me.lblCoul4.Text = "Désignation"
        '
        'lblCoul5
        '
        Me.lblCoul5.AutoSize = True
        Me.lblCoul5.Location = New System.Drawing.Point(260, 4)
        Me.lblCoul5.Name = "lblCoul5"
        Me.lblCoul5.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul5.TabIndex = 46
        Me.lblCoul5.Text = "Désignation"
        '
        'lblCoul6
        '
        Me.lblCoul6.AutoSize = True
        Me.lblCoul6.Location = New System.Drawing.Point(260, 28)
        Me.lblCoul6.Name = "lblCoul6"
        Me.lblCoul6.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul6.TabIndex = 47
        Me.lblCoul6.Text = "Désignation"
        '
        'lblCoul7
        '
        Me.lblCoul7.AutoSize = True
        Me.lblCoul7.Location = New System.Drawing.Point(260, 52)
        Me.lblCoul7.Name = "lblCoul7"
        Me.lblCoul7.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul7.TabIndex = 48
        Me.lblCoul7.Text = "Désignation"
        '
        'lblCoul8
        '
        Me.lblCoul8.AutoSize = True
        Me.lblCoul8.Location = New System.Drawing.Point(260, 76)
        Me.lblCoul8.Name = "lblCoul8"
        Me.lblCoul8.Size = New System.Drawing.Size(63, 13)
        Me.lblCoul8.TabIndex = 49
        Me.lblCoul8.Text = "Désignation"
        '
        'CtrJeuCouleurs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.lblCoul8)
        Me.Controls.Add(Me.lblCoul7)
        Me.Controls.Add(Me.lblCoul6)
        Me.Controls.Add(Me.lblCoul5)
        Me.Controls.Add(Me.lblCoul4)
        Me.Controls.Add(Me.lblCoul3)
        Me.Controls.Add(Me.lblCoul2)
        Me.Controls.Add(Me.txtShadowCoul8)
        Me.Controls.Add(Me.txtShadowCoul7)
        Me.Controls.Add(Me.txtShadowCoul6)
        Me.Controls.Add(Me.txtShadowCoul5)
        Me.Controls.Add(Me.txtShadowCoul4)
        Me.Controls.Add(Me.txtShadowCoul3)
        Me.Controls.Add(Me.txtShadowCoul2)
        Me.Controls.Add(Me.txtShadowCoul1)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.lblCoul1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CtrJeuCouleurs"
        Me.Size = New System.Drawing.Size(429, 103)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents lblCoul1 As Label
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents txtShadowCoul1 As TextBox
    Friend WithEvents txtShadowCoul2 As TextBox
    Friend WithEvents txtShadowCoul3 As TextBox
    Friend WithEvents txtShadowCoul4 As TextBox
    Friend WithEvents txtShadowCoul5 As TextBox
    Friend WithEvents txtShadowCoul6 As TextBox
    Friend WithEvents txtShadowCoul7 As TextBox
    Friend WithEvents txtShadowCoul8 As TextBox
    Friend WithEvents lblCoul2 As Label
    Friend WithEvents lblCoul3 As Label
    Friend WithEvents lblCoul4 As Label
    Friend WithEvents lblCoul5 As Label
    Friend WithEvents lblCoul6 As Label
    Friend WithEvents lblCoul7 As Label
    Friend WithEvents lblCoul8 As Label
End Class
