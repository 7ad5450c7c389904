Imports galrarix.soltetia.CoreStd

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CboVPSCompteExistant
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
        'cbo
        '
        Me.Cbo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo.FormattingEnabled = True
        Me.Cbo.Location = New System.Drawing.Point(0, 0)
        Me.Cbo.MaxDropDownItems = 30
        Me.Cbo.Name = "Cbo"
        Me.Cbo.Size = New System.Drawing.Size(492, 21)
        Me.Cbo.TabIndex = 0
        '
        'CboVPSCompteExistant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Cbo)
        Me.Name = "CboVPSCompteExistant"
        Me.Size = New System.Drawing.Size(492, 26)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Cbo As System.Windows.Forms.ComboBox

End Class
