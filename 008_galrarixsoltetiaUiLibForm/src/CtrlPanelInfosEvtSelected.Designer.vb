<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPanelInfosEvtSelected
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
        Me.CtrlInfoEvtSelectedGrid1 = New galrarix.soltetia.UiLibForm.CtrlInfoEvtSelectedGrid()
        Me.SuspendLayout()
        '
        'CtrlInfoEvtSelectedGrid1
        '
        Me.CtrlInfoEvtSelectedGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlInfoEvtSelectedGrid1.CurrentLivraison = Nothing
        Me.CtrlInfoEvtSelectedGrid1.IdEventSelectedInPlanning = 0
        Me.CtrlInfoEvtSelectedGrid1.ListCurrentInfosEvtSelected = Nothing
        Me.CtrlInfoEvtSelectedGrid1.Location = New System.Drawing.Point(3, 3)
        Me.CtrlInfoEvtSelectedGrid1.Name = "CtrlInfoEvtSelectedGrid1"
        Me.CtrlInfoEvtSelectedGrid1.Size = New System.Drawing.Size(1048, 106)
        Me.CtrlInfoEvtSelectedGrid1.TabIndex = 0
        '
        'CtrlPanelInfosEvtSelected
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.CtrlInfoEvtSelectedGrid1)
        Me.Name = "CtrlPanelInfosEvtSelected"
        Me.Size = New System.Drawing.Size(1054, 122)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtrlInfoEvtSelectedGrid1 As CtrlInfoEvtSelectedGrid

End Class
