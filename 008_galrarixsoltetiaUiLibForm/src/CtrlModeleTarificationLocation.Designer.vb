<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlModeleTarificationLocation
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
        Me.components = New System.ComponentModel.Container()
        Me.LabelIdModele = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBoxTarifLocation = New System.Windows.Forms.GroupBox()
        Me.CtrlTarificationLocation1 = New galrarix.soltetia.UiLibForm.CtrlTarificationLocation()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxTarifLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelIdModele
        '
        Me.LabelIdModele.AutoSize = True
        Me.LabelIdModele.Enabled = False
        Me.LabelIdModele.Location = New System.Drawing.Point(475, 18)
        Me.LabelIdModele.Name = "LabelIdModele"
        Me.LabelIdModele.Size = New System.Drawing.Size(57, 13)
        Me.LabelIdModele.TabIndex = 0
        Me.LabelIdModele.Text = "N° Modèle"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nom du modèle"
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(538, 15)
        Me.txtId.MaxLength = 11
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(86, 20)
        Me.txtId.TabIndex = 0
        '
        'txtLibelle
        '
        Me.txtLibelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLibelle.Location = New System.Drawing.Point(118, 15)
        Me.txtLibelle.MaxLength = 50
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(279, 20)
        Me.txtLibelle.TabIndex = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(85, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 9
        '
        'GroupBoxTarifLocation
        '
        Me.GroupBoxTarifLocation.Controls.Add(Me.CtrlTarificationLocation1)
        Me.GroupBoxTarifLocation.Location = New System.Drawing.Point(21, 41)
        Me.GroupBoxTarifLocation.Name = "GroupBoxTarifLocation"
        Me.GroupBoxTarifLocation.Size = New System.Drawing.Size(841, 315)
        Me.GroupBoxTarifLocation.TabIndex = 11
        Me.GroupBoxTarifLocation.TabStop = False
        Me.GroupBoxTarifLocation.Text = "Paramètres"
        '
        'CtrlTarificationLocation1
        '
        Me.CtrlTarificationLocation1.AfficheElementAucun = False
        Me.CtrlTarificationLocation1.AppContext = Nothing
        Me.CtrlTarificationLocation1.BackColor = System.Drawing.Color.Transparent
        Me.CtrlTarificationLocation1.CtrlActif = True
        Me.CtrlTarificationLocation1.CurrentTarification = Nothing
        Me.CtrlTarificationLocation1.Location = New System.Drawing.Point(16, 19)
        Me.CtrlTarificationLocation1.MinimumSize = New System.Drawing.Size(362, 290)
        Me.CtrlTarificationLocation1.Name = "CtrlTarificationLocation1"
        Me.CtrlTarificationLocation1.Size = New System.Drawing.Size(810, 290)
        Me.CtrlTarificationLocation1.TabIndex = 0
        Me.CtrlTarificationLocation1.TmpFormule = Nothing
        Me.CtrlTarificationLocation1.TypeTotal = 1
        '
        'CtrlModeleTarificationLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxTarifLocation)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelIdModele)
        Me.Name = "CtrlModeleTarificationLocation"
        Me.Size = New System.Drawing.Size(870, 366)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxTarifLocation.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelIdModele As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTarifLocation As System.Windows.Forms.GroupBox
    Friend WithEvents CtrlTarificationLocation1 As galrarix.soltetia.UiLibForm.CtrlTarificationLocation
End Class
