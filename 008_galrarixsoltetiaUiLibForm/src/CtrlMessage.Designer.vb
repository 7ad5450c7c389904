<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlMessage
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkActiveAffichMess = New System.Windows.Forms.CheckBox()
        Me.GroupBoxDateAffichage = New System.Windows.Forms.GroupBox()
        Me.DTP_DateFinAffichage = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.DTP_DateDebutAffichage = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.txtIdMessage = New System.Windows.Forms.TextBox()
        Me.txtDescriptif = New System.Windows.Forms.TextBox()
        Me.ChkPeriodeAffichage = New System.Windows.Forms.CheckBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTitre = New System.Windows.Forms.TextBox()
        Me.DTP_DateEvt = New galrarix.soltetia.UiLibForm.CtrlDateTimePiker()
        Me.GroupBoxDateAffichage.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(464, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Id message"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(114, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "au"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Date évènement"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Descriptif"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Afficher le message du"
        '
        'ChkActiveAffichMess
        '
        Me.ChkActiveAffichMess.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkActiveAffichMess.Checked = True
        Me.ChkActiveAffichMess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkActiveAffichMess.Location = New System.Drawing.Point(30, 13)
        Me.ChkActiveAffichMess.Name = "ChkActiveAffichMess"
        Me.ChkActiveAffichMess.Size = New System.Drawing.Size(160, 24)
        Me.ChkActiveAffichMess.TabIndex = 0
        Me.ChkActiveAffichMess.Text = "Activer affichage message"
        Me.ChkActiveAffichMess.UseVisualStyleBackColor = True
        '
        'GroupBoxDateAffichage
        '
        Me.GroupBoxDateAffichage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxDateAffichage.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxDateAffichage.Controls.Add(Me.Label6)
        Me.GroupBoxDateAffichage.Controls.Add(Me.DTP_DateFinAffichage)
        Me.GroupBoxDateAffichage.Controls.Add(Me.DTP_DateDebutAffichage)
        Me.GroupBoxDateAffichage.Controls.Add(Me.Label2)
        Me.GroupBoxDateAffichage.Enabled = False
        Me.GroupBoxDateAffichage.Location = New System.Drawing.Point(30, 253)
        Me.GroupBoxDateAffichage.Name = "GroupBoxDateAffichage"
        Me.GroupBoxDateAffichage.Size = New System.Drawing.Size(543, 104)
        Me.GroupBoxDateAffichage.TabIndex = 11
        Me.GroupBoxDateAffichage.TabStop = False
        '
        'DTP_DateFinAffichage
        '
        Me.DTP_DateFinAffichage.DTP_DateWidth = 0
        Me.DTP_DateFinAffichage.DTP_TimeWidth = 0
        Me.DTP_DateFinAffichage.Location = New System.Drawing.Point(144, 57)
        Me.DTP_DateFinAffichage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_DateFinAffichage.ModeDateSeule = False
        Me.DTP_DateFinAffichage.ModeHeureSeul = False
        Me.DTP_DateFinAffichage.Name = "DTP_DateFinAffichage"
        Me.DTP_DateFinAffichage.ShowUpDownDate = False
        Me.DTP_DateFinAffichage.ShowUpDownTime = True
        Me.DTP_DateFinAffichage.Size = New System.Drawing.Size(228, 22)
        Me.DTP_DateFinAffichage.TabIndex = 1
        Me.DTP_DateFinAffichage.TypeFormatDate = Nothing
        Me.DTP_DateFinAffichage.TypeFormatTime = Nothing
        '
        'DTP_DateDebutAffichage
        '
        Me.DTP_DateDebutAffichage.DTP_DateWidth = 0
        Me.DTP_DateDebutAffichage.DTP_TimeWidth = 0
        Me.DTP_DateDebutAffichage.Location = New System.Drawing.Point(144, 28)
        Me.DTP_DateDebutAffichage.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_DateDebutAffichage.ModeDateSeule = False
        Me.DTP_DateDebutAffichage.ModeHeureSeul = False
        Me.DTP_DateDebutAffichage.Name = "DTP_DateDebutAffichage"
        Me.DTP_DateDebutAffichage.ShowUpDownDate = False
        Me.DTP_DateDebutAffichage.ShowUpDownTime = True
        Me.DTP_DateDebutAffichage.Size = New System.Drawing.Size(228, 22)
        Me.DTP_DateDebutAffichage.TabIndex = 0
        Me.DTP_DateDebutAffichage.TypeFormatDate = Nothing
        Me.DTP_DateDebutAffichage.TypeFormatTime = Nothing
        '
        'txtIdMessage
        '
        Me.txtIdMessage.Location = New System.Drawing.Point(467, 49)
        Me.txtIdMessage.Name = "txtIdMessage"
        Me.txtIdMessage.ReadOnly = True
        Me.txtIdMessage.Size = New System.Drawing.Size(100, 20)
        Me.txtIdMessage.TabIndex = 12
        '
        'txtDescriptif
        '
        Me.txtDescriptif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescriptif.Location = New System.Drawing.Point(174, 111)
        Me.txtDescriptif.MaxLength = 2000
        Me.txtDescriptif.Multiline = True
        Me.txtDescriptif.Name = "txtDescriptif"
        Me.txtDescriptif.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescriptif.Size = New System.Drawing.Size(391, 108)
        Me.txtDescriptif.TabIndex = 3
        '
        'ChkPeriodeAffichage
        '
        Me.ChkPeriodeAffichage.AutoSize = True
        Me.ChkPeriodeAffichage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPeriodeAffichage.Location = New System.Drawing.Point(30, 230)
        Me.ChkPeriodeAffichage.Name = "ChkPeriodeAffichage"
        Me.ChkPeriodeAffichage.Size = New System.Drawing.Size(187, 17)
        Me.ChkPeriodeAffichage.TabIndex = 4
        Me.ChkPeriodeAffichage.Text = "Afficher le message plusieurs jours"
        Me.ChkPeriodeAffichage.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Titre"
        '
        'txtTitre
        '
        Me.txtTitre.Location = New System.Drawing.Point(174, 84)
        Me.txtTitre.MaxLength = 250
        Me.txtTitre.Name = "txtTitre"
        Me.txtTitre.Size = New System.Drawing.Size(391, 20)
        Me.txtTitre.TabIndex = 2
        '
        'DTP_DateEvt
        '
        Me.DTP_DateEvt.DTP_DateWidth = 0
        Me.DTP_DateEvt.DTP_TimeWidth = 0
        Me.DTP_DateEvt.Location = New System.Drawing.Point(174, 48)
        Me.DTP_DateEvt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DTP_DateEvt.ModeDateSeule = False
        Me.DTP_DateEvt.ModeHeureSeul = False
        Me.DTP_DateEvt.Name = "DTP_DateEvt"
        Me.DTP_DateEvt.ShowUpDownDate = False
        Me.DTP_DateEvt.ShowUpDownTime = True
        Me.DTP_DateEvt.Size = New System.Drawing.Size(228, 22)
        Me.DTP_DateEvt.TabIndex = 1
        Me.DTP_DateEvt.TypeFormatDate = Nothing
        Me.DTP_DateEvt.TypeFormatTime = Nothing
        '
        'CtrlMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtTitre)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkPeriodeAffichage)
        Me.Controls.Add(Me.txtDescriptif)
        Me.Controls.Add(Me.txtIdMessage)
        Me.Controls.Add(Me.GroupBoxDateAffichage)
        Me.Controls.Add(Me.DTP_DateEvt)
        Me.Controls.Add(Me.ChkActiveAffichMess)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.MinimumSize = New System.Drawing.Size(604, 275)
        Me.Name = "CtrlMessage"
        Me.Size = New System.Drawing.Size(604, 360)
        Me.GroupBoxDateAffichage.ResumeLayout(False)
        Me.GroupBoxDateAffichage.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents ChkActiveAffichMess As System.Windows.Forms.CheckBox
	Friend WithEvents DTP_DateEvt As UiLibForm.CtrlDateTimePiker
	Friend WithEvents DTP_DateDebutAffichage As UiLibForm.CtrlDateTimePiker
	Friend WithEvents DTP_DateFinAffichage As UiLibForm.CtrlDateTimePiker
	Friend WithEvents GroupBoxDateAffichage As System.Windows.Forms.GroupBox
	Friend WithEvents txtIdMessage As System.Windows.Forms.TextBox
	Friend WithEvents txtDescriptif As System.Windows.Forms.TextBox
	Friend WithEvents ChkPeriodeAffichage As System.Windows.Forms.CheckBox
	Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtTitre As Windows.Forms.TextBox
End Class
