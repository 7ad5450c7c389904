Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlProgressBarBgw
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

    ' REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    ' Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    ' Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDescriptionAction = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Bgw1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'lblDescriptionAction
        '
        Me.lblDescriptionAction.AutoSize = True
        Me.lblDescriptionAction.Location = New System.Drawing.Point(48, 37)
        Me.lblDescriptionAction.Name = "lblDescriptionAction"
        Me.lblDescriptionAction.Size = New System.Drawing.Size(100, 13)
        Me.lblDescriptionAction.TabIndex = 0
        Me.lblDescriptionAction.Text = "lblDescriptionAction"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(51, 66)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(336, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'Bgw1
        '
        Me.Bgw1.WorkerReportsProgress = True
        Me.Bgw1.WorkerSupportsCancellation = True
        '
        'CtrlProgressBarBgw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblDescriptionAction)
        Me.Name = "CtrlProgressBarBgw"
        Me.Size = New System.Drawing.Size(429, 107)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lblDescriptionAction As System.Windows.Forms.Label
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents Bgw1 As System.ComponentModel.BackgroundWorker
End Class
