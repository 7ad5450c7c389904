<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPersonneTab1
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblReference = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.lblNom = New System.Windows.Forms.Label()
        Me.txtNom = New System.Windows.Forms.TextBox()
        Me.lblPrenom = New System.Windows.Forms.Label()
        Me.txtPrenom = New System.Windows.Forms.TextBox()
        Me.lblDateNaissance = New System.Windows.Forms.Label()
        Me.DtpDateNaissance = New System.Windows.Forms.DateTimePicker()
        Me.lblRemarque = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.CtrlAdresseSimple1 = New galrarix.soltetia.UiLibForm.CtrlAdresseSimple()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(15, 13)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Text = "Référence"
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(130, 10)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(250, 20)
        '
        'lblNom
        '
        Me.lblNom.AutoSize = True
        Me.lblNom.Location = New System.Drawing.Point(15, 39)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Text = "Nom"
        '
        'txtNom
        '
        Me.txtNom.Location = New System.Drawing.Point(130, 36)
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(250, 20)
        '
        'lblPrenom
        '
        Me.lblPrenom.AutoSize = True
        Me.lblPrenom.Location = New System.Drawing.Point(15, 65)
        Me.lblPrenom.Name = "lblPrenom"
        Me.lblPrenom.Text = "Prénom"
        '
        'txtPrenom
        '
        Me.txtPrenom.Location = New System.Drawing.Point(130, 62)
        Me.txtPrenom.Name = "txtPrenom"
        Me.txtPrenom.Size = New System.Drawing.Size(250, 20)
        '
        'lblDateNaissance
        '
        Me.lblDateNaissance.AutoSize = True
        Me.lblDateNaissance.Location = New System.Drawing.Point(15, 91)
        Me.lblDateNaissance.Name = "lblDateNaissance"
        Me.lblDateNaissance.Text = "Date de naissance"
        '
        'DtpDateNaissance
        '
        Me.DtpDateNaissance.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpDateNaissance.Location = New System.Drawing.Point(130, 88)
        Me.DtpDateNaissance.Name = "DtpDateNaissance"
        Me.DtpDateNaissance.Size = New System.Drawing.Size(120, 20)
        '
        'lblRemarque
        '
        Me.lblRemarque.AutoSize = True
        Me.lblRemarque.Location = New System.Drawing.Point(15, 333)
        Me.lblRemarque.Name = "lblRemarque"
        Me.lblRemarque.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(130, 330)
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(250, 20)
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Size = New System.Drawing.Size(465, 60)
        '
        'CtrlAdresseSimple1
        '
        Me.CtrlAdresseSimple1.Location = New System.Drawing.Point(15, 116)
        Me.CtrlAdresseSimple1.Name = "CtrlAdresseSimple1"
        Me.CtrlAdresseSimple1.Size = New System.Drawing.Size(465, 207)
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlPersonneTab1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblReference)
        Me.Controls.Add(Me.txtReference)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.txtNom)
        Me.Controls.Add(Me.lblPrenom)
        Me.Controls.Add(Me.txtPrenom)
        Me.Controls.Add(Me.lblDateNaissance)
        Me.Controls.Add(Me.DtpDateNaissance)
        Me.Controls.Add(Me.lblRemarque)
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.CtrlAdresseSimple1)
        Me.Name = "CtrlPersonneTab1"
        Me.Size = New System.Drawing.Size(850, 413)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents txtReference As System.Windows.Forms.TextBox
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents txtNom As System.Windows.Forms.TextBox
    Friend WithEvents lblPrenom As System.Windows.Forms.Label
    Friend WithEvents txtPrenom As System.Windows.Forms.TextBox
    Friend WithEvents lblDateNaissance As System.Windows.Forms.Label
    Friend WithEvents DtpDateNaissance As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRemarque As System.Windows.Forms.Label
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents CtrlAdresseSimple1 As galrarix.soltetia.UiLibForm.CtrlAdresseSimple
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
