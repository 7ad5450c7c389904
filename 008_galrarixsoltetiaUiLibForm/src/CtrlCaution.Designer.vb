<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlCaution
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
        Me.lblIdCaution = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.ChkCaution = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMontant = New System.Windows.Forms.TextBox()
        Me.txtIdCaution = New System.Windows.Forms.TextBox()
        Me.CboTypeCaution1 = New galrarix.soltetia.UiLibForm.CboTypeCaution()
        Me.CtrlDateTimePiker1 = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblIdCaution
        '
        Me.lblIdCaution.AutoSize = True
        Me.lblIdCaution.Location = New System.Drawing.Point(20, 17)
        Me.lblIdCaution.Name = "lblIdCaution"
        Me.lblIdCaution.Size = New System.Drawing.Size(54, 13)
        Me.lblIdCaution.TabIndex = 0
        Me.lblIdCaution.Text = "Id caution"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Remarque"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Montant"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Type caution"
        '
        'txtRemarque
        '
        Me.txtRemarque.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemarque.Location = New System.Drawing.Point(105, 168)
        Me.txtRemarque.MaxLength = 4000
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(232, 95)
        Me.txtRemarque.TabIndex = 4
        '
        'ChkCaution
        '
        Me.ChkCaution.AutoSize = True
        Me.ChkCaution.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCaution.Location = New System.Drawing.Point(20, 110)
        Me.ChkCaution.Name = "ChkCaution"
        Me.ChkCaution.Size = New System.Drawing.Size(98, 17)
        Me.ChkCaution.TabIndex = 2
        Me.ChkCaution.Text = "Caution rendue"
        Me.ChkCaution.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Date rendu"
        '
        'txtMontant
        '
        Me.txtMontant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMontant.Location = New System.Drawing.Point(105, 45)
        Me.txtMontant.MaxLength = 10
        Me.txtMontant.Name = "txtMontant"
        Me.txtMontant.Size = New System.Drawing.Size(108, 20)
        Me.txtMontant.TabIndex = 0
        '
        'txtIdCaution
        '
        Me.txtIdCaution.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdCaution.Location = New System.Drawing.Point(105, 14)
        Me.txtIdCaution.Name = "txtIdCaution"
        Me.txtIdCaution.Size = New System.Drawing.Size(108, 20)
        Me.txtIdCaution.TabIndex = 11
        '
        'CboTypeCaution1
        '
        Me.CboTypeCaution1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboTypeCaution1.Location = New System.Drawing.Point(105, 75)
        Me.CboTypeCaution1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CboTypeCaution1.Name = "CboTypeCaution1"
        Me.CboTypeCaution1.ShowElementAucun = True
        Me.CboTypeCaution1.Size = New System.Drawing.Size(231, 23)
        Me.CboTypeCaution1.TabIndex = 1
        '
        'CtrlDateTimePiker1
        '
        Me.CtrlDateTimePiker1.DTP_DateWidth = 0
        Me.CtrlDateTimePiker1.DTP_TimeWidth = 0
        Me.CtrlDateTimePiker1.Location = New System.Drawing.Point(105, 135)
        Me.CtrlDateTimePiker1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CtrlDateTimePiker1.ModeDateSeule = False
        Me.CtrlDateTimePiker1.ModeHeureSeul = False
        Me.CtrlDateTimePiker1.Name = "CtrlDateTimePiker1"
        Me.CtrlDateTimePiker1.ShowUpDownDate = False
        Me.CtrlDateTimePiker1.ShowUpDownTime = True
        Me.CtrlDateTimePiker1.Size = New System.Drawing.Size(231, 22)
        Me.CtrlDateTimePiker1.TabIndex = 3
        Me.CtrlDateTimePiker1.TypeFormatDate = Nothing
        Me.CtrlDateTimePiker1.TypeFormatTime = Nothing
        '
        'CtrlCaution
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CtrlDateTimePiker1)
        Me.Controls.Add(Me.txtIdCaution)
        Me.Controls.Add(Me.txtMontant)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkCaution)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.CboTypeCaution1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblIdCaution)
        Me.Name = "CtrlCaution"
        Me.Size = New System.Drawing.Size(359, 274)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ChkCaution As System.Windows.Forms.CheckBox
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents CboTypeCaution1 As CboTypeCaution
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Public WithEvents lblIdCaution As Label
    Public WithEvents txtIdCaution As TextBox
    Friend WithEvents txtMontant As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CtrlDateTimePiker1 As CtrlDateTimePiker
End Class
