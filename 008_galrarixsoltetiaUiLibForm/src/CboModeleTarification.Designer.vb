<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CboModeleTarification
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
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
        'CboModeleTarification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Cbo)
        Me.Name = "CboModeleTarification"
        Me.Size = New System.Drawing.Size(227, 23)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Cbo As System.Windows.Forms.ComboBox
End Class
