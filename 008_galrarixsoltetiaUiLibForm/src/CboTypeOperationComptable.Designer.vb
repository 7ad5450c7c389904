<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CboTypeOperationComptable
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.Cbo.Size = New System.Drawing.Size(227, 21)
        Me.Cbo.TabIndex = 0
        '
        'CboTypeOperationComptable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Cbo)
        Me.Name = "CboTypeOperationComptable"
        Me.Size = New System.Drawing.Size(227, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cbo As System.Windows.Forms.ComboBox

End Class
