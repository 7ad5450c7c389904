<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlInfosLocation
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
        Me.lblClient = New System.Windows.Forms.Label()
        Me.lblCaution = New System.Windows.Forms.Label()
        Me.lblFinLoc = New System.Windows.Forms.Label()
        Me.lblDebutLoc = New System.Windows.Forms.Label()
        Me.lblElementLouer = New System.Windows.Forms.Label()
        Me.lblDebutLocValue = New System.Windows.Forms.Label()
        Me.lblFinLocValue = New System.Windows.Forms.Label()
        Me.lblCautionValue = New System.Windows.Forms.Label()
        Me.lblClientValue = New System.Windows.Forms.Label()
        Me.lblElementLouerValue = New System.Windows.Forms.Label()
        Me.GroupBoxInfosLoc = New System.Windows.Forms.GroupBox()
        Me.lblRemarqueLocationValue = New System.Windows.Forms.Label()
        Me.LblRemarqueLocation = New System.Windows.Forms.Label()
        Me.CtrlInfosLivraison1 = New galrarix.soltetia.UiLibForm.CtrlInfosLivraison()
        Me.GroupBoxInfosLoc.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(12, 135)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(47, 13)
        Me.lblClient.TabIndex = 18
        Me.lblClient.Text = "Client :"
        '
        'lblCaution
        '
        Me.lblCaution.AutoSize = True
        Me.lblCaution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaution.Location = New System.Drawing.Point(16, 101)
        Me.lblCaution.Name = "lblCaution"
        Me.lblCaution.Size = New System.Drawing.Size(58, 13)
        Me.lblCaution.TabIndex = 17
        Me.lblCaution.Text = "Caution :"
        '
        'lblFinLoc
        '
        Me.lblFinLoc.AutoSize = True
        Me.lblFinLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinLoc.Location = New System.Drawing.Point(19, 74)
        Me.lblFinLoc.Name = "lblFinLoc"
        Me.lblFinLoc.Size = New System.Drawing.Size(81, 13)
        Me.lblFinLoc.TabIndex = 16
        Me.lblFinLoc.Text = "Fin location :"
        '
        'lblDebutLoc
        '
        Me.lblDebutLoc.AutoSize = True
        Me.lblDebutLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDebutLoc.Location = New System.Drawing.Point(16, 45)
        Me.lblDebutLoc.Name = "lblDebutLoc"
        Me.lblDebutLoc.Size = New System.Drawing.Size(98, 13)
        Me.lblDebutLoc.TabIndex = 12
        Me.lblDebutLoc.Text = "Début location :"
        '
        'lblElementLouer
        '
        Me.lblElementLouer.AutoSize = True
        Me.lblElementLouer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElementLouer.Location = New System.Drawing.Point(12, 159)
        Me.lblElementLouer.Name = "lblElementLouer"
        Me.lblElementLouer.Size = New System.Drawing.Size(100, 13)
        Me.lblElementLouer.TabIndex = 21
        Me.lblElementLouer.Text = "Eléments loués :"
        '
        'lblDebutLocValue
        '
        Me.lblDebutLocValue.AutoSize = True
        Me.lblDebutLocValue.Location = New System.Drawing.Point(120, 45)
        Me.lblDebutLocValue.Name = "lblDebutLocValue"
        Me.lblDebutLocValue.Size = New System.Drawing.Size(105, 13)
        Me.lblDebutLocValue.TabIndex = 23
        Me.lblDebutLocValue.Text = "Début location value"
        '
        'lblFinLocValue
        '
        Me.lblFinLocValue.AutoSize = True
        Me.lblFinLocValue.Location = New System.Drawing.Point(106, 74)
        Me.lblFinLocValue.Name = "lblFinLocValue"
        Me.lblFinLocValue.Size = New System.Drawing.Size(90, 13)
        Me.lblFinLocValue.TabIndex = 24
        Me.lblFinLocValue.Text = "Fin location value"
        '
        'lblCautionValue
        '
        Me.lblCautionValue.AutoSize = True
        Me.lblCautionValue.Location = New System.Drawing.Point(80, 101)
        Me.lblCautionValue.Name = "lblCautionValue"
        Me.lblCautionValue.Size = New System.Drawing.Size(73, 13)
        Me.lblCautionValue.TabIndex = 27
        Me.lblCautionValue.Text = "Caution Value"
        '
        'lblClientValue
        '
        Me.lblClientValue.AutoSize = True
        Me.lblClientValue.Location = New System.Drawing.Point(65, 135)
        Me.lblClientValue.Name = "lblClientValue"
        Me.lblClientValue.Size = New System.Drawing.Size(63, 13)
        Me.lblClientValue.TabIndex = 28
        Me.lblClientValue.Text = "Client Value"
        '
        'lblElementLouerValue
        '
        Me.lblElementLouerValue.AutoSize = True
        Me.lblElementLouerValue.Location = New System.Drawing.Point(27, 184)
        Me.lblElementLouerValue.Name = "lblElementLouerValue"
        Me.lblElementLouerValue.Size = New System.Drawing.Size(108, 13)
        Me.lblElementLouerValue.TabIndex = 30
        Me.lblElementLouerValue.Text = "Eléments loués Value"
        '
        'GroupBoxInfosLoc
        '
        Me.GroupBoxInfosLoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxInfosLoc.Controls.Add(Me.CtrlInfosLivraison1)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblRemarqueLocationValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.LblRemarqueLocation)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblDebutLoc)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblDebutLocValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblFinLoc)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblElementLouerValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblFinLocValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblClientValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblElementLouer)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblCaution)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblCautionValue)
        Me.GroupBoxInfosLoc.Controls.Add(Me.lblClient)
        Me.GroupBoxInfosLoc.Location = New System.Drawing.Point(19, 2)
        Me.GroupBoxInfosLoc.Name = "GroupBoxInfosLoc"
        Me.GroupBoxInfosLoc.Size = New System.Drawing.Size(1068, 299)
        Me.GroupBoxInfosLoc.TabIndex = 34
        Me.GroupBoxInfosLoc.TabStop = False
        Me.GroupBoxInfosLoc.Text = "Détails de la location"
        '
        'lblRemarqueLocationValue
        '
        Me.lblRemarqueLocationValue.AutoSize = True
        Me.lblRemarqueLocationValue.Location = New System.Drawing.Point(141, 215)
        Me.lblRemarqueLocationValue.Name = "lblRemarqueLocationValue"
        Me.lblRemarqueLocationValue.Size = New System.Drawing.Size(125, 13)
        Me.lblRemarqueLocationValue.TabIndex = 37
        Me.lblRemarqueLocationValue.Text = "Remarque location value"
        '
        'LblRemarqueLocation
        '
        Me.LblRemarqueLocation.AutoSize = True
        Me.LblRemarqueLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRemarqueLocation.Location = New System.Drawing.Point(10, 215)
        Me.LblRemarqueLocation.Name = "LblRemarqueLocation"
        Me.LblRemarqueLocation.Size = New System.Drawing.Size(125, 13)
        Me.LblRemarqueLocation.TabIndex = 36
        Me.LblRemarqueLocation.Text = "Remarque location : "
        '
        'CtrlInfosLivraison1
        '
        Me.CtrlInfosLivraison1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlInfosLivraison1.CurrentAlarme = Nothing
        Me.CtrlInfosLivraison1.CurrentLivraison = Nothing
        Me.CtrlInfosLivraison1.Location = New System.Drawing.Point(502, 20)
        Me.CtrlInfosLivraison1.Name = "CtrlInfosLivraison1"
        Me.CtrlInfosLivraison1.Size = New System.Drawing.Size(558, 273)
        Me.CtrlInfosLivraison1.TabIndex = 35
        '
        'CtrlInfosLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.GroupBoxInfosLoc)
        Me.Name = "CtrlInfosLocation"
        Me.Size = New System.Drawing.Size(1095, 316)
        Me.GroupBoxInfosLoc.ResumeLayout(False)
        Me.GroupBoxInfosLoc.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents lblCaution As System.Windows.Forms.Label
    Friend WithEvents lblFinLoc As System.Windows.Forms.Label
    Friend WithEvents lblDebutLoc As System.Windows.Forms.Label
    Friend WithEvents lblElementLouer As System.Windows.Forms.Label
    Friend WithEvents lblDebutLocValue As System.Windows.Forms.Label
    Friend WithEvents lblFinLocValue As System.Windows.Forms.Label
    Friend WithEvents lblCautionValue As System.Windows.Forms.Label
    Friend WithEvents lblClientValue As System.Windows.Forms.Label
    Friend WithEvents lblElementLouerValue As System.Windows.Forms.Label
    Friend WithEvents GroupBoxInfosLoc As System.Windows.Forms.GroupBox
    Friend WithEvents lblRemarqueLocationValue As System.Windows.Forms.Label
    Friend WithEvents LblRemarqueLocation As System.Windows.Forms.Label
    Friend WithEvents CtrlInfosLivraison1 As CtrlInfosLivraison

End Class
