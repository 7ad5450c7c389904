<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CboItems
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
        Me.cbo = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cbo
        '
        Me.cbo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo.FormattingEnabled = True
        Me.cbo.Location = New System.Drawing.Point(0, 0)
        Me.cbo.Margin = New System.Windows.Forms.Padding(1)
        Me.cbo.Name = "cbo"
        Me.cbo.Size = New System.Drawing.Size(303, 24)
        Me.cbo.TabIndex = 0
        '
        'CboItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbo)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "CboItems"
        Me.Size = New System.Drawing.Size(303, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbo As System.Windows.Forms.ComboBox

End Class
