<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlInfosLivraison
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
        Me.GroupBoxInfosLivr = New System.Windows.Forms.GroupBox()
        Me.lblDateLivraison = New System.Windows.Forms.Label()
        Me.lblDateLivraisonValue = New System.Windows.Forms.Label()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.lblAdresseValue = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lblContactValue = New System.Windows.Forms.Label()
        Me.lblVehicule = New System.Windows.Forms.Label()
        Me.lblVehiculeValue = New System.Windows.Forms.Label()
        Me.lblRemarque = New System.Windows.Forms.Label()
        Me.lblRemarqueValue = New System.Windows.Forms.Label()
        Me.GroupBoxInfosLivr.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxInfosLivr
        '
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblDateLivraison)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblDateLivraisonValue)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblAdresse)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblAdresseValue)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblContact)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblContactValue)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblVehicule)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblVehiculeValue)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblRemarque)
        Me.GroupBoxInfosLivr.Controls.Add(Me.lblRemarqueValue)
        Me.GroupBoxInfosLivr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxInfosLivr.Name = "GroupBoxInfosLivr"
        Me.GroupBoxInfosLivr.Text = "Livraison"
        '
        'lblDateLivraison
        '
        Me.lblDateLivraison.Location = New System.Drawing.Point(10, 22)
        Me.lblDateLivraison.Name = "lblDateLivraison"
        Me.lblDateLivraison.Size = New System.Drawing.Size(110, 20)
        Me.lblDateLivraison.Text = "Date livraison : "
        '
        'lblDateLivraisonValue
        '
        Me.lblDateLivraisonValue.Location = New System.Drawing.Point(125, 22)
        Me.lblDateLivraisonValue.Name = "lblDateLivraisonValue"
        Me.lblDateLivraisonValue.Size = New System.Drawing.Size(420, 20)
        Me.lblDateLivraisonValue.Text = ""
        '
        'lblAdresse
        '
        Me.lblAdresse.Location = New System.Drawing.Point(10, 46)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Size = New System.Drawing.Size(110, 20)
        Me.lblAdresse.Text = "Adresse : "
        '
        'lblAdresseValue
        '
        Me.lblAdresseValue.Location = New System.Drawing.Point(125, 46)
        Me.lblAdresseValue.Name = "lblAdresseValue"
        Me.lblAdresseValue.Size = New System.Drawing.Size(420, 20)
        Me.lblAdresseValue.Text = ""
        '
        'lblContact
        '
        Me.lblContact.Location = New System.Drawing.Point(10, 70)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(110, 20)
        Me.lblContact.Text = "Contact : "
        '
        'lblContactValue
        '
        Me.lblContactValue.Location = New System.Drawing.Point(125, 70)
        Me.lblContactValue.Name = "lblContactValue"
        Me.lblContactValue.Size = New System.Drawing.Size(420, 20)
        Me.lblContactValue.Text = ""
        '
        'lblVehicule
        '
        Me.lblVehicule.Location = New System.Drawing.Point(10, 94)
        Me.lblVehicule.Name = "lblVehicule"
        Me.lblVehicule.Size = New System.Drawing.Size(110, 20)
        Me.lblVehicule.Text = "Véhicule : "
        '
        'lblVehiculeValue
        '
        Me.lblVehiculeValue.Location = New System.Drawing.Point(125, 94)
        Me.lblVehiculeValue.Name = "lblVehiculeValue"
        Me.lblVehiculeValue.Size = New System.Drawing.Size(420, 20)
        Me.lblVehiculeValue.Text = ""
        '
        'lblRemarque
        '
        Me.lblRemarque.Location = New System.Drawing.Point(10, 118)
        Me.lblRemarque.Name = "lblRemarque"
        Me.lblRemarque.Size = New System.Drawing.Size(110, 20)
        Me.lblRemarque.Text = "Remarque : "
        '
        'lblRemarqueValue
        '
        Me.lblRemarqueValue.Location = New System.Drawing.Point(125, 118)
        Me.lblRemarqueValue.Name = "lblRemarqueValue"
        Me.lblRemarqueValue.Size = New System.Drawing.Size(420, 60)
        Me.lblRemarqueValue.Text = ""
        '
        'CtrlInfosLivraison
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxInfosLivr)
        Me.Name = "CtrlInfosLivraison"
        Me.Size = New System.Drawing.Size(558, 273)
        Me.GroupBoxInfosLivr.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxInfosLivr As System.Windows.Forms.GroupBox
    Friend WithEvents lblDateLivraison As System.Windows.Forms.Label
    Friend WithEvents lblDateLivraisonValue As System.Windows.Forms.Label
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    Friend WithEvents lblAdresseValue As System.Windows.Forms.Label
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblContactValue As System.Windows.Forms.Label
    Friend WithEvents lblVehicule As System.Windows.Forms.Label
    Friend WithEvents lblVehiculeValue As System.Windows.Forms.Label
    Friend WithEvents lblRemarque As System.Windows.Forms.Label
    Friend WithEvents lblRemarqueValue As System.Windows.Forms.Label
End Class
