<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlModeReglement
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
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblId = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLibelleCourt = New System.Windows.Forms.TextBox()
        Me.txtIdModeReglement = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboCompteComptable1 = New galrarix.soltetia.UiLibForm.CboCompteComptable()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboJournalComptable1 = New galrarix.soltetia.UiLibForm.CboJournalComptable()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(376, 63)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(17, 15)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Id"
        Me.lblId.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Libellé court"
        '
        'txtLibelleCourt
        '
        Me.txtLibelleCourt.Location = New System.Drawing.Point(139, 56)
        Me.txtLibelleCourt.MaxLength = 20
        Me.txtLibelleCourt.Name = "txtLibelleCourt"
        Me.txtLibelleCourt.Size = New System.Drawing.Size(206, 20)
        Me.txtLibelleCourt.TabIndex = 0
        '
        'txtIdModeReglement
        '
        Me.txtIdModeReglement.Location = New System.Drawing.Point(414, 56)
        Me.txtIdModeReglement.Name = "txtIdModeReglement"
        Me.txtIdModeReglement.Size = New System.Drawing.Size(59, 20)
        Me.txtIdModeReglement.TabIndex = 11
        Me.txtIdModeReglement.Visible = False
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(139, 30)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(334, 20)
        Me.txtLibelle.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Libellé"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 15)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Code Comptable"
        '
        'CboCompteComptable1
        '
        Me.CboCompteComptable1.Location = New System.Drawing.Point(139, 82)
        Me.CboCompteComptable1.Name = "CboCompteComptable1"
        Me.CboCompteComptable1.ShowElementAucun = True
        Me.CboCompteComptable1.ShowTousLesElements = False
        Me.CboCompteComptable1.Size = New System.Drawing.Size(334, 23)
        Me.CboCompteComptable1.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 15)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Journal d'enregistrement"
        '
        'CboJournalComptable1
        '
        Me.CboJournalComptable1.Location = New System.Drawing.Point(160, 111)
        Me.CboJournalComptable1.Name = "CboJournalComptable1"
        Me.CboJournalComptable1.ShowElementAucun = True
        Me.CboJournalComptable1.Size = New System.Drawing.Size(313, 23)
        Me.CboJournalComptable1.TabIndex = 18
        '
        'CtrlModeReglement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CboJournalComptable1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboCompteComptable1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtIdModeReglement)
        Me.Controls.Add(Me.txtLibelleCourt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlModeReglement"
        Me.Size = New System.Drawing.Size(513, 161)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtIdModeReglement As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleCourt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboJournalComptable1 As CboJournalComptable
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboCompteComptable1 As CboCompteComptable

End Class
