<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlEditFormule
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
        Me.btVar6 = New System.Windows.Forms.Button()
        Me.btVar5 = New System.Windows.Forms.Button()
        Me.btVar4 = New System.Windows.Forms.Button()
        Me.btVar3 = New System.Windows.Forms.Button()
        Me.btVar2 = New System.Windows.Forms.Button()
        Me.btVar1 = New System.Windows.Forms.Button()
        Me.btParentheseD = New System.Windows.Forms.Button()
        Me.btParentheseG = New System.Windows.Forms.Button()
        Me.btDivise = New System.Windows.Forms.Button()
        Me.btMultipli = New System.Windows.Forms.Button()
        Me.btMoins = New System.Windows.Forms.Button()
        Me.btPlus = New System.Windows.Forms.Button()
        Me.txtEditFormule = New System.Windows.Forms.RichTextBox()
        Me.GroupBoxFormule = New System.Windows.Forms.GroupBox()
        Me.btnResetFormule = New System.Windows.Forms.Button()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.txt6 = New System.Windows.Forms.TextBox()
        Me.txt5 = New System.Windows.Forms.TextBox()
        Me.txt4 = New System.Windows.Forms.TextBox()
        Me.txt3 = New System.Windows.Forms.TextBox()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.lblVal4 = New System.Windows.Forms.Label()
        Me.lblVal2 = New System.Windows.Forms.Label()
        Me.lblVal1 = New System.Windows.Forms.Label()
        Me.lblVal3 = New System.Windows.Forms.Label()
        Me.lblVal6 = New System.Windows.Forms.Label()
        Me.lblVal5 = New System.Windows.Forms.Label()
        Me.GroupBoxTest = New System.Windows.Forms.GroupBox()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBoxFormule.SuspendLayout()
        Me.GroupBoxTest.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btVar6
        '
        Me.btVar6.Location = New System.Drawing.Point(11, 186)
        Me.btVar6.Name = "btVar6"
        Me.btVar6.Size = New System.Drawing.Size(108, 23)
        Me.btVar6.TabIndex = 1
        Me.btVar6.UseVisualStyleBackColor = True
        '
        'btVar5
        '
        Me.btVar5.Location = New System.Drawing.Point(11, 157)
        Me.btVar5.Name = "btVar5"
        Me.btVar5.Size = New System.Drawing.Size(108, 23)
        Me.btVar5.TabIndex = 2
        Me.btVar5.UseVisualStyleBackColor = True
        '
        'btVar4
        '
        Me.btVar4.Location = New System.Drawing.Point(11, 128)
        Me.btVar4.Name = "btVar4"
        Me.btVar4.Size = New System.Drawing.Size(108, 23)
        Me.btVar4.TabIndex = 3
        Me.btVar4.UseVisualStyleBackColor = True
        '
        'btVar3
        '
        Me.btVar3.Location = New System.Drawing.Point(11, 99)
        Me.btVar3.Name = "btVar3"
        Me.btVar3.Size = New System.Drawing.Size(108, 23)
        Me.btVar3.TabIndex = 4
        Me.btVar3.UseVisualStyleBackColor = True
        '
        'btVar2
        '
        Me.btVar2.Location = New System.Drawing.Point(11, 70)
        Me.btVar2.Name = "btVar2"
        Me.btVar2.Size = New System.Drawing.Size(108, 23)
        Me.btVar2.TabIndex = 5
        Me.btVar2.UseVisualStyleBackColor = True
        '
        'btVar1
        '
        Me.btVar1.Location = New System.Drawing.Point(11, 41)
        Me.btVar1.Name = "btVar1"
        Me.btVar1.Size = New System.Drawing.Size(108, 23)
        Me.btVar1.TabIndex = 6
        Me.btVar1.UseVisualStyleBackColor = True
        '
        'btParentheseD
        '
        Me.btParentheseD.Location = New System.Drawing.Point(295, 30)
        Me.btParentheseD.Name = "btParentheseD"
        Me.btParentheseD.Size = New System.Drawing.Size(23, 23)
        Me.btParentheseD.TabIndex = 8
        Me.btParentheseD.Text = ")"
        Me.btParentheseD.UseVisualStyleBackColor = True
        '
        'btParentheseG
        '
        Me.btParentheseG.Location = New System.Drawing.Point(266, 30)
        Me.btParentheseG.Name = "btParentheseG"
        Me.btParentheseG.Size = New System.Drawing.Size(23, 23)
        Me.btParentheseG.TabIndex = 9
        Me.btParentheseG.Text = "("
        Me.btParentheseG.UseVisualStyleBackColor = True
        '
        'btDivise
        '
        Me.btDivise.Location = New System.Drawing.Point(237, 30)
        Me.btDivise.Name = "btDivise"
        Me.btDivise.Size = New System.Drawing.Size(23, 23)
        Me.btDivise.TabIndex = 14
        Me.btDivise.Text = "/"
        Me.btDivise.UseVisualStyleBackColor = True
        '
        'btMultipli
        '
        Me.btMultipli.Location = New System.Drawing.Point(208, 30)
        Me.btMultipli.Name = "btMultipli"
        Me.btMultipli.Size = New System.Drawing.Size(23, 23)
        Me.btMultipli.TabIndex = 15
        Me.btMultipli.Text = "x"
        Me.btMultipli.UseVisualStyleBackColor = True
        '
        'btMoins
        '
        Me.btMoins.Location = New System.Drawing.Point(179, 30)
        Me.btMoins.Name = "btMoins"
        Me.btMoins.Size = New System.Drawing.Size(23, 23)
        Me.btMoins.TabIndex = 16
        Me.btMoins.Text = "-"
        Me.btMoins.UseVisualStyleBackColor = True
        '
        'btPlus
        '
        Me.btPlus.Location = New System.Drawing.Point(150, 30)
        Me.btPlus.Name = "btPlus"
        Me.btPlus.Size = New System.Drawing.Size(23, 23)
        Me.btPlus.TabIndex = 17
        Me.btPlus.Text = "+"
        Me.btPlus.UseVisualStyleBackColor = True
        '
        'txtEditFormule
        '
        Me.txtEditFormule.Location = New System.Drawing.Point(157, 71)
        Me.txtEditFormule.Name = "txtEditFormule"
        Me.txtEditFormule.Size = New System.Drawing.Size(273, 169)
        Me.txtEditFormule.TabIndex = 18
        Me.txtEditFormule.Text = ""
        '
        'GroupBoxFormule
        '
        Me.GroupBoxFormule.Controls.Add(Me.btPlus)
        Me.GroupBoxFormule.Controls.Add(Me.btMoins)
        Me.GroupBoxFormule.Controls.Add(Me.btMultipli)
        Me.GroupBoxFormule.Controls.Add(Me.btDivise)
        Me.GroupBoxFormule.Controls.Add(Me.btParentheseG)
        Me.GroupBoxFormule.Controls.Add(Me.btParentheseD)
        Me.GroupBoxFormule.Controls.Add(Me.btnResetFormule)
        Me.GroupBoxFormule.Controls.Add(Me.btVar1)
        Me.GroupBoxFormule.Controls.Add(Me.btVar2)
        Me.GroupBoxFormule.Controls.Add(Me.btVar3)
        Me.GroupBoxFormule.Controls.Add(Me.btVar4)
        Me.GroupBoxFormule.Controls.Add(Me.btVar5)
        Me.GroupBoxFormule.Controls.Add(Me.btVar6)
        Me.GroupBoxFormule.Location = New System.Drawing.Point(17, 12)
        Me.GroupBoxFormule.Name = "GroupBoxFormule"
        Me.GroupBoxFormule.Size = New System.Drawing.Size(435, 246)
        Me.GroupBoxFormule.TabIndex = 19
        Me.GroupBoxFormule.TabStop = False
        Me.GroupBoxFormule.Text = "Edition formule de calcul"
        '
        'btnResetFormule
        '
        Me.btnResetFormule.Location = New System.Drawing.Point(335, 30)
        Me.btnResetFormule.Name = "btnResetFormule"
        Me.btnResetFormule.Size = New System.Drawing.Size(78, 23)
        Me.btnResetFormule.TabIndex = 27
        Me.btnResetFormule.Text = "Vider formule"
        Me.btnResetFormule.UseVisualStyleBackColor = True
        '
        'txt1
        '
        Me.txt1.Enabled = False
        Me.txt1.Location = New System.Drawing.Point(99, 49)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(75, 20)
        Me.txt1.TabIndex = 20
        '
        'txt6
        '
        Me.txt6.Enabled = False
        Me.txt6.Location = New System.Drawing.Point(310, 101)
        Me.txt6.Name = "txt6"
        Me.txt6.Size = New System.Drawing.Size(72, 20)
        Me.txt6.TabIndex = 21
        '
        'txt5
        '
        Me.txt5.Enabled = False
        Me.txt5.Location = New System.Drawing.Point(310, 75)
        Me.txt5.Name = "txt5"
        Me.txt5.Size = New System.Drawing.Size(72, 20)
        Me.txt5.TabIndex = 22
        '
        'txt4
        '
        Me.txt4.Enabled = False
        Me.txt4.Location = New System.Drawing.Point(310, 49)
        Me.txt4.Name = "txt4"
        Me.txt4.Size = New System.Drawing.Size(72, 20)
        Me.txt4.TabIndex = 23
        '
        'txt3
        '
        Me.txt3.Enabled = False
        Me.txt3.Location = New System.Drawing.Point(99, 101)
        Me.txt3.Name = "txt3"
        Me.txt3.Size = New System.Drawing.Size(75, 20)
        Me.txt3.TabIndex = 24
        '
        'txt2
        '
        Me.txt2.Enabled = False
        Me.txt2.Location = New System.Drawing.Point(99, 75)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(75, 20)
        Me.txt2.TabIndex = 25
        '
        'btnTest
        '
        Me.btnTest.Enabled = False
        Me.btnTest.Location = New System.Drawing.Point(288, 18)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(94, 22)
        Me.btnTest.TabIndex = 26
        Me.btnTest.Text = "Tester la formule"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'lblVal4
        '
        Me.lblVal4.AutoSize = True
        Me.lblVal4.Enabled = False
        Me.lblVal4.Location = New System.Drawing.Point(222, 52)
        Me.lblVal4.Name = "lblVal4"
        Me.lblVal4.Size = New System.Drawing.Size(82, 13)
        Me.lblVal4.TabIndex = 33
        Me.lblVal4.Text = "Valeur bouton 4"
        '
        'lblVal2
        '
        Me.lblVal2.AutoSize = True
        Me.lblVal2.Enabled = False
        Me.lblVal2.Location = New System.Drawing.Point(12, 78)
        Me.lblVal2.Name = "lblVal2"
        Me.lblVal2.Size = New System.Drawing.Size(82, 13)
        Me.lblVal2.TabIndex = 34
        Me.lblVal2.Text = "Valeur bouton 2"
        '
        'lblVal1
        '
        Me.lblVal1.AutoSize = True
        Me.lblVal1.Enabled = False
        Me.lblVal1.Location = New System.Drawing.Point(11, 52)
        Me.lblVal1.Name = "lblVal1"
        Me.lblVal1.Size = New System.Drawing.Size(82, 13)
        Me.lblVal1.TabIndex = 35
        Me.lblVal1.Text = "Valeur bouton 1"
        '
        'lblVal3
        '
        Me.lblVal3.AutoSize = True
        Me.lblVal3.Enabled = False
        Me.lblVal3.Location = New System.Drawing.Point(12, 104)
        Me.lblVal3.Name = "lblVal3"
        Me.lblVal3.Size = New System.Drawing.Size(82, 13)
        Me.lblVal3.TabIndex = 36
        Me.lblVal3.Text = "Valeur bouton 3"
        '
        'lblVal6
        '
        Me.lblVal6.AutoSize = True
        Me.lblVal6.Enabled = False
        Me.lblVal6.Location = New System.Drawing.Point(224, 104)
        Me.lblVal6.Name = "lblVal6"
        Me.lblVal6.Size = New System.Drawing.Size(82, 13)
        Me.lblVal6.TabIndex = 37
        Me.lblVal6.Text = "Valeur bouton 6"
        '
        'lblVal5
        '
        Me.lblVal5.AutoSize = True
        Me.lblVal5.Enabled = False
        Me.lblVal5.Location = New System.Drawing.Point(224, 78)
        Me.lblVal5.Name = "lblVal5"
        Me.lblVal5.Size = New System.Drawing.Size(82, 13)
        Me.lblVal5.TabIndex = 38
        Me.lblVal5.Text = "Valeur bouton 5"
        '
        'GroupBoxTest
        '
        Me.GroupBoxTest.Controls.Add(Me.btnTest)
        Me.GroupBoxTest.Controls.Add(Me.lblVal3)
        Me.GroupBoxTest.Controls.Add(Me.lblVal6)
        Me.GroupBoxTest.Controls.Add(Me.lblVal2)
        Me.GroupBoxTest.Controls.Add(Me.lblVal1)
        Me.GroupBoxTest.Controls.Add(Me.lblVal5)
        Me.GroupBoxTest.Controls.Add(Me.LabelHelp)
        Me.GroupBoxTest.Controls.Add(Me.txt6)
        Me.GroupBoxTest.Controls.Add(Me.txt5)
        Me.GroupBoxTest.Controls.Add(Me.txt4)
        Me.GroupBoxTest.Controls.Add(Me.txt1)
        Me.GroupBoxTest.Controls.Add(Me.txt2)
        Me.GroupBoxTest.Controls.Add(Me.txt3)
        Me.GroupBoxTest.Controls.Add(Me.lblVal4)
        Me.GroupBoxTest.Enabled = False
        Me.GroupBoxTest.Location = New System.Drawing.Point(28, 257)
        Me.GroupBoxTest.Name = "GroupBoxTest"
        Me.GroupBoxTest.Size = New System.Drawing.Size(411, 131)
        Me.GroupBoxTest.TabIndex = 39
        Me.GroupBoxTest.TabStop = False
        '
        'LabelHelp
        '
        Me.LabelHelp.Enabled = False
        Me.LabelHelp.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelHelp.Location = New System.Drawing.Point(11, 14)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.Size = New System.Drawing.Size(253, 26)
        Me.LabelHelp.TabIndex = 36
        Me.LabelHelp.Text = "Vous pouvez tester la formule en donnant une valeur aux différents boutons"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlEditFormule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.Controls.Add(Me.txtEditFormule)
        Me.Controls.Add(Me.GroupBoxFormule)
        Me.Controls.Add(Me.GroupBoxTest)
        Me.Name = "CtrlEditFormule"
        Me.Size = New System.Drawing.Size(462, 398)
        Me.GroupBoxFormule.ResumeLayout(False)
        Me.GroupBoxTest.ResumeLayout(False)
        Me.GroupBoxTest.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btVar6 As System.Windows.Forms.Button
    Friend WithEvents btVar5 As System.Windows.Forms.Button
    Friend WithEvents btVar4 As System.Windows.Forms.Button
    Friend WithEvents btVar3 As System.Windows.Forms.Button
    Friend WithEvents btVar2 As System.Windows.Forms.Button
    Friend WithEvents btVar1 As System.Windows.Forms.Button
    Friend WithEvents btParentheseD As System.Windows.Forms.Button
    Friend WithEvents btParentheseG As System.Windows.Forms.Button
    Friend WithEvents btDivise As System.Windows.Forms.Button
    Friend WithEvents btMultipli As System.Windows.Forms.Button
    Friend WithEvents btMoins As System.Windows.Forms.Button
    Friend WithEvents btPlus As System.Windows.Forms.Button
    Friend WithEvents txtEditFormule As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBoxFormule As System.Windows.Forms.GroupBox
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents txt6 As System.Windows.Forms.TextBox
    Friend WithEvents txt5 As System.Windows.Forms.TextBox
    Friend WithEvents txt4 As System.Windows.Forms.TextBox
    Friend WithEvents txt3 As System.Windows.Forms.TextBox
    Friend WithEvents txt2 As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnResetFormule As System.Windows.Forms.Button
    Friend WithEvents lblVal4 As System.Windows.Forms.Label
    Friend WithEvents lblVal2 As System.Windows.Forms.Label
    Friend WithEvents lblVal1 As System.Windows.Forms.Label
    Friend WithEvents lblVal3 As System.Windows.Forms.Label
    Friend WithEvents lblVal6 As System.Windows.Forms.Label
    Friend WithEvents lblVal5 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTest As System.Windows.Forms.GroupBox
    Friend WithEvents LabelHelp As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
