<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlLabelUniteMonnaie
    Inherits System.Windows.Forms.UserControl

    'UserControl reéplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.labelUniteMonnaie = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'labelUniteMonnaie
        '
        Me.labelUniteMonnaie.AutoSize = True
        Me.labelUniteMonnaie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelUniteMonnaie.Location = New System.Drawing.Point(0, 0)
        Me.labelUniteMonnaie.Name = "labelUniteMonnaie"
        Me.labelUniteMonnaie.Size = New System.Drawing.Size(13, 13)
        Me.labelUniteMonnaie.TabIndex = 0
        Me.labelUniteMonnaie.Text = "Eur"
        Me.labelUniteMonnaie.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CtrlLabelUniteMonnaie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.labelUniteMonnaie)
        Me.Name = "CtrlLabelUniteMonnaie"
        Me.Size = New System.Drawing.Size(25, 15)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labelUniteMonnaie As System.Windows.Forms.Label
End Class
