<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPersonneTab3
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CboPersonneFonction1 = New galrarix.soltetia.UiLibForm.CboPersonneFonction()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CtrlItemTarif1 = New galrarix.soltetia.UiLibForm.CtrlItemTarifMulti()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CboPersonneFonction1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.CtrlItemTarif1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(850, 413)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tarifications à appliquer"
        '
        'CboPersonneFonction1
        '
        Me.CboPersonneFonction1.Location = New System.Drawing.Point(102, 168)
        Me.CboPersonneFonction1.Name = "CboPersonneFonction1"
        Me.CboPersonneFonction1.ShowElementAucun = True
        Me.CboPersonneFonction1.Size = New System.Drawing.Size(233, 23)
        Me.CboPersonneFonction1.TabIndex = 345
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(26, 208)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 344
        Me.Label5.Text = "Contrat"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 178)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 343
        Me.Label4.Text = "Fonction"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(225, 340)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 13)
        Me.Label21.TabIndex = 334
        '
        'CtrlItemTarif1
        '
        Me.CtrlItemTarif1.AppContext = Nothing
        Me.CtrlItemTarif1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.CtrlItemTarif1.Location = New System.Drawing.Point(452, 29)
        Me.CtrlItemTarif1.MaximumSize = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.MinimumSize = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.Name = "CtrlItemTarif1"
        Me.CtrlItemTarif1.Size = New System.Drawing.Size(390, 350)
        Me.CtrlItemTarif1.TabIndex = 0
        Me.CtrlItemTarif1.VPro = False
        '
        'CtrlPersonneTab3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlPersonneTab3"
        Me.Size = New System.Drawing.Size(850, 413)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents CtrlItemTarif1 As CtrlItemTarifMulti
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents CboPersonneFonction1 As CboPersonneFonction
End Class
