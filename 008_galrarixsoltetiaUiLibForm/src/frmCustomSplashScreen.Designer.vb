<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomSplashScreen
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    ' REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    ' Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    ' Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.ApplicationTitle = New System.Windows.Forms.Label()
    Me.Version = New System.Windows.Forms.Label()
    Me.Copyright = New System.Windows.Forms.Label()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.SuspendLayout
    '
    'ApplicationTitle
    '
    Me.ApplicationTitle.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
    Me.ApplicationTitle.Font = New System.Drawing.Font("Calibri", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.ApplicationTitle.ForeColor = System.Drawing.Color.White
    Me.ApplicationTitle.Location = New System.Drawing.Point(139, 65)
    Me.ApplicationTitle.Name = "ApplicationTitle"
    Me.ApplicationTitle.Size = New System.Drawing.Size(278, 69)
    Me.ApplicationTitle.TabIndex = 1
    Me.ApplicationTitle.Text = "LocaPlanning"
    Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Version
    '
    Me.Version.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.Version.BackColor = System.Drawing.Color.Transparent
    Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Version.ForeColor = System.Drawing.Color.SeaShell
    Me.Version.Location = New System.Drawing.Point(12, 240)
    Me.Version.Name = "Version"
    Me.Version.Size = New System.Drawing.Size(231, 25)
    Me.Version.TabIndex = 2
    Me.Version.Text = "Version {0}.{1:0}.{2:0}"
    '
    'Copyright
    '
    Me.Copyright.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.Copyright.BackColor = System.Drawing.Color.Transparent
    Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Copyright.ForeColor = System.Drawing.Color.SeaShell
    Me.Copyright.Location = New System.Drawing.Point(220, 240)
    Me.Copyright.Name = "Copyright"
    Me.Copyright.Size = New System.Drawing.Size(185, 19)
    Me.Copyright.TabIndex = 3
    Me.Copyright.Text = "Copyright @ 2023"
    Me.Copyright.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Timer1
    '
    Me.Timer1.Interval = 6000
    '
    'frmCustomSplashScreen
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImage = Global.galrarix.soltetia.UiLibForm.My.Resources.Resources.lac_01
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(420, 268)
    Me.Controls.Add(Me.ApplicationTitle)
    Me.Controls.Add(Me.Copyright)
    Me.Controls.Add(Me.Version)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.ForeColor = System.Drawing.Color.Black
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.MaximumSize = New System.Drawing.Size(420, 268)
    Me.MinimizeBox = false
    Me.MinimumSize = New System.Drawing.Size(420, 268)
    Me.Name = "frmCustomSplashScreen"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "frmCustomSplashScreen"
    Me.ResumeLayout(false)

End Sub

    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Public WithEvents Timer1 As System.Windows.Forms.Timer
End Class
