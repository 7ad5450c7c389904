<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlFamilleComptable
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblId = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboSensOperationComptable1 = New galrarix.soltetia.UiLibForm.CboSensOperationComptable()
        Me.CboCompteComptable1 = New galrarix.soltetia.UiLibForm.CboCompteComptable()
        Me.CboJournalComptable1 = New galrarix.soltetia.UiLibForm.CboJournalComptable()
        Me.CboTypeOperationComptable1 = New galrarix.soltetia.UiLibForm.CboTypeOperationComptable()
        Me.CboTauxTva1 = New galrarix.soltetia.UiLibForm.CboTauxTva()
        Me.lblNonModifiable = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(55, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 15)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Code Comptable à utiliser"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 15)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Libellé de la Famille comptable"
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(216, 25)
        Me.txtLibelle.MaxLength = 150
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(451, 20)
        Me.txtLibelle.TabIndex = 18
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(608, 128)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 17
        Me.txtId.Visible = False
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(586, 135)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(17, 15)
        Me.lblId.TabIndex = 16
        Me.lblId.Text = "Id"
        Me.lblId.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(58, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Taux de Tva à appliquer"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(46, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(157, 15)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Type d'opérations réalisées"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(60, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 15)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Journal d'enregistrement"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(546, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 15)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "au"
        Me.Label7.Visible = False
        '
        'CboSensOperationComptable1
        '
        Me.CboSensOperationComptable1.Location = New System.Drawing.Point(571, 80)
        Me.CboSensOperationComptable1.Name = "CboSensOperationComptable1"
        Me.CboSensOperationComptable1.SensOperationComptables = Nothing
        Me.CboSensOperationComptable1.ShowElementAucun = True
        Me.CboSensOperationComptable1.Size = New System.Drawing.Size(95, 23)
        Me.CboSensOperationComptable1.TabIndex = 35
        Me.CboSensOperationComptable1.Visible = False
        '
        'CboCompteComptable1
        '
        Me.CboCompteComptable1.Location = New System.Drawing.Point(216, 80)
        Me.CboCompteComptable1.Name = "CboCompteComptable1"
        Me.CboCompteComptable1.ShowElementAucun = True
        Me.CboCompteComptable1.ShowTousLesElements = False
        Me.CboCompteComptable1.Size = New System.Drawing.Size(324, 23)
        Me.CboCompteComptable1.TabIndex = 33
        '
        'CboJournalComptable1
        '
        Me.CboJournalComptable1.Location = New System.Drawing.Point(216, 138)
        Me.CboJournalComptable1.Name = "CboJournalComptable1"
        Me.CboJournalComptable1.ShowElementAucun = True
        Me.CboJournalComptable1.Size = New System.Drawing.Size(324, 23)
        Me.CboJournalComptable1.TabIndex = 28
        '
        'CboTypeOperationComptable1
        '
        Me.CboTypeOperationComptable1.Location = New System.Drawing.Point(216, 51)
        Me.CboTypeOperationComptable1.Name = "CboTypeOperationComptable1"
        Me.CboTypeOperationComptable1.ShowElementAucun = True
        Me.CboTypeOperationComptable1.Size = New System.Drawing.Size(324, 23)
        Me.CboTypeOperationComptable1.TabIndex = 25
        Me.CboTypeOperationComptable1.TypeOperationComptables = Nothing
        '
        'CboTauxTva1
        '
        Me.CboTauxTva1.Location = New System.Drawing.Point(216, 109)
        Me.CboTauxTva1.Name = "CboTauxTva1"
        Me.CboTauxTva1.ShowElementAucun = True
        Me.CboTauxTva1.Size = New System.Drawing.Size(324, 23)
        Me.CboTauxTva1.TabIndex = 22
        '
        'lblNonModifiable
        '
        Me.lblNonModifiable.AutoSize = True
        Me.lblNonModifiable.ForeColor = System.Drawing.Color.DarkRed
        Me.lblNonModifiable.Location = New System.Drawing.Point(269, 9)
        Me.lblNonModifiable.Name = "lblNonModifiable"
        Me.lblNonModifiable.Size = New System.Drawing.Size(239, 15)
        Me.lblNonModifiable.TabIndex = 36
        Me.lblNonModifiable.Text = "Certains éléments ne sont pas modifiables"
        Me.lblNonModifiable.Visible = False
        '
        'CtrlFamilleComptable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNonModifiable)
        Me.Controls.Add(Me.CboSensOperationComptable1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CboCompteComptable1)
        Me.Controls.Add(Me.CboJournalComptable1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CboTypeOperationComptable1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboTauxTva1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblId)
        Me.Name = "CtrlFamilleComptable"
        Me.Size = New System.Drawing.Size(717, 183)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents txtId As TextBox
    Friend WithEvents lblId As Label
    Friend WithEvents CboTauxTva1 As CboTauxTva
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents CboTypeOperationComptable1 As CboTypeOperationComptable
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents Label5 As Label
    Friend WithEvents CboJournalComptable1 As CboJournalComptable
    Friend WithEvents CboCompteComptable1 As CboCompteComptable
    Friend WithEvents CboSensOperationComptable1 As CboSensOperationComptable
    Friend WithEvents Label7 As Label
    Friend WithEvents lblNonModifiable As Label
End Class
