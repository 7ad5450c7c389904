<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlCheckAndWaitPaiement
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

    'Requise par le concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PictStatutConectBdd = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblMess = New System.Windows.Forms.Label()
        Me.btnForceTestManuel = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblInfoTestAuto = New System.Windows.Forms.Label()
        CType(Me.PictStatutConectBdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictStatutConectBdd
        '
        Me.PictStatutConectBdd.InitialImage = Nothing
        Me.PictStatutConectBdd.Location = New System.Drawing.Point(74, 48)
        Me.PictStatutConectBdd.Name = "PictStatutConectBdd"
        Me.PictStatutConectBdd.Size = New System.Drawing.Size(32, 32)
        Me.PictStatutConectBdd.TabIndex = 19
        Me.PictStatutConectBdd.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        '
        'lblMess
        '
        Me.lblMess.AutoSize = True
        Me.lblMess.Location = New System.Drawing.Point(28, 48)
        Me.lblMess.Name = "lblMess"
        Me.lblMess.Size = New System.Drawing.Size(39, 13)
        Me.lblMess.TabIndex = 20
        Me.lblMess.Text = "Label1"
        '
        'btnForceTestManuel
        '
        Me.btnForceTestManuel.Location = New System.Drawing.Point(403, 48)
        Me.btnForceTestManuel.Name = "btnForceTestManuel"
        Me.btnForceTestManuel.Size = New System.Drawing.Size(147, 39)
        Me.btnForceTestManuel.TabIndex = 24
        Me.btnForceTestManuel.Text = "Refaire le controle"
        Me.btnForceTestManuel.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(31, 22)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(150, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 26
        '
        'lblInfoTestAuto
        '
        Me.lblInfoTestAuto.AutoSize = True
        Me.lblInfoTestAuto.Location = New System.Drawing.Point(301, 6)
        Me.lblInfoTestAuto.Name = "lblInfoTestAuto"
        Me.lblInfoTestAuto.Size = New System.Drawing.Size(327, 26)
        Me.lblInfoTestAuto.TabIndex = 27
        Me.lblInfoTestAuto.Text = "Le logiciel vérifie toutes les 30 secondes l'arrivée de votre paiement." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vous pouvez forcer un test manuel avec" &
    " le bouton ci-dessus"
        '
        'CtrlCheckAndWaitPaiement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Controls.Add(Me.lblInfoTestAuto)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnForceTestManuel)
        Me.Controls.Add(Me.lblMess)
        Me.Controls.Add(Me.PictStatutConectBdd)
        Me.Name = "CtrlCheckAndWaitPaiement"
        Me.Size = New System.Drawing.Size(641, 105)
        CType(Me.PictStatutConectBdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictStatutConectBdd As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblMess As System.Windows.Forms.Label
    Friend WithEvents btnForceTestManuel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfoTestAuto As Label
End Class
