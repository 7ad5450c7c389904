<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlSaisieKey
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtrlSaisieKey))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLicence = New System.Windows.Forms.MaskedTextBox()
        Me.lblNbJourLicenceValide = New System.Windows.Forms.Label()
        Me.btnDemandeLicence = New System.Windows.Forms.Button()
        Me.btnAchatLicence = New System.Windows.Forms.Button()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(29, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(593, 153)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Beige
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(343, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Saisir ici votre nouvelle clé de licence"
        Me.Label3.Visible = False
        '
        'txtLicence
        '
        Me.txtLicence.BackColor = System.Drawing.Color.Orange
        Me.txtLicence.Location = New System.Drawing.Point(442, 180)
        Me.txtLicence.Mask = "000-00-000-000-00-000-000-00-000"
        Me.txtLicence.Name = "txtLicence"
        Me.txtLicence.Size = New System.Drawing.Size(180, 20)
        Me.txtLicence.TabIndex = 8
        Me.txtLicence.Visible = False
        '
        'lblNbJourLicenceValide
        '
        Me.lblNbJourLicenceValide.AutoSize = True
        Me.lblNbJourLicenceValide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNbJourLicenceValide.ForeColor = System.Drawing.Color.DarkGreen
        Me.lblNbJourLicenceValide.Location = New System.Drawing.Point(31, 184)
        Me.lblNbJourLicenceValide.Name = "lblNbJourLicenceValide"
        Me.lblNbJourLicenceValide.Size = New System.Drawing.Size(237, 13)
        Me.lblNbJourLicenceValide.TabIndex = 10
        Me.lblNbJourLicenceValide.Text = "Votre licence actuelle est encore valide "
        Me.lblNbJourLicenceValide.Visible = False
        '
        'btnDemandeLicence
        '
        Me.btnDemandeLicence.BackColor = System.Drawing.Color.Lime
        Me.btnDemandeLicence.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.btnDemandeLicence.FlatAppearance.BorderSize = 2
        Me.btnDemandeLicence.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDemandeLicence.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnDemandeLicence.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDemandeLicence.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDemandeLicence.Location = New System.Drawing.Point(131, 217)
        Me.btnDemandeLicence.Name = "btnDemandeLicence"
        Me.btnDemandeLicence.Size = New System.Drawing.Size(154, 57)
        Me.btnDemandeLicence.TabIndex = 11
        Me.btnDemandeLicence.Text = "Question ou demande de devis"
        Me.btnDemandeLicence.UseVisualStyleBackColor = False
        '
        'btnAchatLicence
        '
        Me.btnAchatLicence.BackColor = System.Drawing.Color.Lime
        Me.btnAchatLicence.FlatAppearance.BorderColor = System.Drawing.Color.DarkSlateGray
        Me.btnAchatLicence.FlatAppearance.BorderSize = 2
        Me.btnAchatLicence.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnAchatLicence.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.HotTrack
        Me.btnAchatLicence.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAchatLicence.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAchatLicence.Location = New System.Drawing.Point(346, 217)
        Me.btnAchatLicence.Name = "btnAchatLicence"
        Me.btnAchatLicence.Size = New System.Drawing.Size(189, 57)
        Me.btnAchatLicence.TabIndex = 12
        Me.btnAchatLicence.Text = "Acheter une licence sur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " le site Internet"
        Me.btnAchatLicence.UseVisualStyleBackColor = False
        '
        'CtrlSaisieKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAchatLicence)
        Me.Controls.Add(Me.btnDemandeLicence)
        Me.Controls.Add(Me.lblNbJourLicenceValide)
        Me.Controls.Add(Me.txtLicence)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Name = "CtrlSaisieKey"
        Me.Size = New System.Drawing.Size(652, 298)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLicence As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblNbJourLicenceValide As System.Windows.Forms.Label
    Friend WithEvents btnDemandeLicence As System.Windows.Forms.Button
    Friend WithEvents btnAchatLicence As System.Windows.Forms.Button

End Class
