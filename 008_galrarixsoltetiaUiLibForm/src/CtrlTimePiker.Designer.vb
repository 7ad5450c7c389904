<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlTimePiker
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
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DTP_Time = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'DTP_Date
        '
        Me.DTP_Date.Location = New System.Drawing.Point(1, 1)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(118, 20)
        Me.DTP_Date.TabIndex = 0
        Me.DTP_Date.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(130, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "à"
        Me.Label1.Visible = False
        '
        'DTP_Time
        '
        Me.DTP_Time.Location = New System.Drawing.Point(1, 1)
        Me.DTP_Time.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.DTP_Time.Name = "DTP_Time"
        Me.DTP_Time.Size = New System.Drawing.Size(100, 20)
        Me.DTP_Time.TabIndex = 2
        '
        'CtrlTimePiker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DTP_Time)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DTP_Date)
        Me.Location = New System.Drawing.Point(0, 1)
        Me.Name = "CtrlTimePiker"
        Me.Size = New System.Drawing.Size(104, 22)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTP_Time As System.Windows.Forms.DateTimePicker
End Class
