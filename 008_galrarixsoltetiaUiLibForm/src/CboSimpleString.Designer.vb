<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CboSimpleString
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
        Me.Cbo = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Cbo
        '
        Me.Cbo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo.FormattingEnabled = True
        Me.Cbo.Location = New System.Drawing.Point(0, 0)
        Me.Cbo.Name = "Cbo"
        Me.Cbo.Size = New System.Drawing.Size(266, 21)
        Me.Cbo.TabIndex = 0
        '
        'CtrlComboString
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Cbo)
        Me.Name = "CtrlComboString"
        Me.Size = New System.Drawing.Size(266, 22)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cbo As System.Windows.Forms.ComboBox

End Class
