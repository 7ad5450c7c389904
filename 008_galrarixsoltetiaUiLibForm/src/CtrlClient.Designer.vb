<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlClient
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
        Me.GroupBoxClient = New System.Windows.Forms.GroupBox()
        Me.GroupBoxReduction = New System.Windows.Forms.GroupBox()
        Me.lblIdClient = New System.Windows.Forms.Label()
        Me.txtIdClient = New System.Windows.Forms.TextBox()
        Me.lblLibelleClient = New System.Windows.Forms.Label()
        Me.txtLibelleClient = New System.Windows.Forms.TextBox()
        Me.lblTypeClient = New System.Windows.Forms.Label()
        Me.CboClientType1 = New galrarix.soltetia.UiLibForm.CboClientType()
        Me.lblSIRET = New System.Windows.Forms.Label()
        Me.txtSIRET = New System.Windows.Forms.TextBox()
        Me.lblSIREN = New System.Windows.Forms.Label()
        Me.txtSIREN = New System.Windows.Forms.TextBox()
        Me.lblSiteWeb = New System.Windows.Forms.Label()
        Me.txtSiteWeb = New System.Windows.Forms.TextBox()
        Me.lblRemarque = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.lblReductionLocation = New System.Windows.Forms.Label()
        Me.txtReductionLocation = New System.Windows.Forms.TextBox()
        Me.lblReductionLivraison = New System.Windows.Forms.Label()
        Me.txtReductionLivraison = New System.Windows.Forms.TextBox()
        Me.CtrlAdresseSimple1 = New galrarix.soltetia.UiLibForm.CtrlAdresseSimple()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxClient.SuspendLayout()
        Me.GroupBoxReduction.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxClient
        '
        Me.GroupBoxClient.Location = New System.Drawing.Point(10, 10)
        Me.GroupBoxClient.Name = "GroupBoxClient"
        Me.GroupBoxClient.Size = New System.Drawing.Size(450, 320)
        Me.GroupBoxClient.Text = "Client"
        '
        'GroupBoxReduction
        '
        Me.GroupBoxReduction.Location = New System.Drawing.Point(10, 340)
        Me.GroupBoxReduction.Name = "GroupBoxReduction"
        Me.GroupBoxReduction.Size = New System.Drawing.Size(450, 80)
        Me.GroupBoxReduction.Text = "Réductions (version pro)"
        '
        'lblIdClient
        '
        Me.lblIdClient.Location = New System.Drawing.Point(10, 23)
        Me.lblIdClient.Name = "lblIdClient"
        Me.lblIdClient.Size = New System.Drawing.Size(120, 17)
        Me.lblIdClient.Text = "N° client"
        '
        'txtIdClient
        '
        Me.txtIdClient.Location = New System.Drawing.Point(135, 20)
        Me.txtIdClient.Name = "txtIdClient"
        Me.txtIdClient.Size = New System.Drawing.Size(300, 20)
        Me.txtIdClient.ReadOnly = True
        '
        'lblLibelleClient
        '
        Me.lblLibelleClient.Location = New System.Drawing.Point(10, 49)
        Me.lblLibelleClient.Name = "lblLibelleClient"
        Me.lblLibelleClient.Size = New System.Drawing.Size(120, 17)
        Me.lblLibelleClient.Text = "Nom / Raison sociale"
        '
        'txtLibelleClient
        '
        Me.txtLibelleClient.Location = New System.Drawing.Point(135, 46)
        Me.txtLibelleClient.Name = "txtLibelleClient"
        Me.txtLibelleClient.Size = New System.Drawing.Size(300, 20)
        '
        'lblTypeClient
        '
        Me.lblTypeClient.Location = New System.Drawing.Point(10, 75)
        Me.lblTypeClient.Name = "lblTypeClient"
        Me.lblTypeClient.Size = New System.Drawing.Size(120, 17)
        Me.lblTypeClient.Text = "Type de client"
        '
        'CboClientType1
        '
        Me.CboClientType1.Location = New System.Drawing.Point(135, 72)
        Me.CboClientType1.Name = "CboClientType1"
        Me.CboClientType1.Size = New System.Drawing.Size(300, 21)
        '
        'lblSIRET
        '
        Me.lblSIRET.Location = New System.Drawing.Point(10, 101)
        Me.lblSIRET.Name = "lblSIRET"
        Me.lblSIRET.Size = New System.Drawing.Size(120, 17)
        Me.lblSIRET.Text = "SIRET"
        '
        'txtSIRET
        '
        Me.txtSIRET.Location = New System.Drawing.Point(135, 98)
        Me.txtSIRET.Name = "txtSIRET"
        Me.txtSIRET.Size = New System.Drawing.Size(300, 20)
        '
        'lblSIREN
        '
        Me.lblSIREN.Location = New System.Drawing.Point(10, 127)
        Me.lblSIREN.Name = "lblSIREN"
        Me.lblSIREN.Size = New System.Drawing.Size(120, 17)
        Me.lblSIREN.Text = "SIREN"
        '
        'txtSIREN
        '
        Me.txtSIREN.Location = New System.Drawing.Point(135, 124)
        Me.txtSIREN.Name = "txtSIREN"
        Me.txtSIREN.Size = New System.Drawing.Size(300, 20)
        '
        'lblSiteWeb
        '
        Me.lblSiteWeb.Location = New System.Drawing.Point(10, 153)
        Me.lblSiteWeb.Name = "lblSiteWeb"
        Me.lblSiteWeb.Size = New System.Drawing.Size(120, 17)
        Me.lblSiteWeb.Text = "Site web"
        '
        'txtSiteWeb
        '
        Me.txtSiteWeb.Location = New System.Drawing.Point(135, 150)
        Me.txtSiteWeb.Name = "txtSiteWeb"
        Me.txtSiteWeb.Size = New System.Drawing.Size(300, 20)
        '
        'lblRemarque
        '
        Me.lblRemarque.Location = New System.Drawing.Point(10, 179)
        Me.lblRemarque.Name = "lblRemarque"
        Me.lblRemarque.Size = New System.Drawing.Size(120, 17)
        Me.lblRemarque.Text = "Remarque"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(135, 176)
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(300, 80)
        Me.txtRemarque.Multiline = True
        '
        'lblReductionLocation
        '
        Me.lblReductionLocation.Location = New System.Drawing.Point(10, 23)
        Me.lblReductionLocation.Name = "lblReductionLocation"
        Me.lblReductionLocation.Size = New System.Drawing.Size(180, 17)
        Me.lblReductionLocation.Text = "Réduction location (%)"
        '
        'txtReductionLocation
        '
        Me.txtReductionLocation.Location = New System.Drawing.Point(195, 20)
        Me.txtReductionLocation.Name = "txtReductionLocation"
        Me.txtReductionLocation.Size = New System.Drawing.Size(80, 20)
        '
        'lblReductionLivraison
        '
        Me.lblReductionLivraison.Location = New System.Drawing.Point(10, 49)
        Me.lblReductionLivraison.Name = "lblReductionLivraison"
        Me.lblReductionLivraison.Size = New System.Drawing.Size(180, 17)
        Me.lblReductionLivraison.Text = "Réduction livraison (%)"
        '
        'txtReductionLivraison
        '
        Me.txtReductionLivraison.Location = New System.Drawing.Point(195, 46)
        Me.txtReductionLivraison.Name = "txtReductionLivraison"
        Me.txtReductionLivraison.Size = New System.Drawing.Size(80, 20)
        '
        'CtrlAdresseSimple1
        '
        Me.CtrlAdresseSimple1.Location = New System.Drawing.Point(470, 10)
        Me.CtrlAdresseSimple1.Name = "CtrlAdresseSimple1"
        Me.CtrlAdresseSimple1.Size = New System.Drawing.Size(465, 207)
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.GroupBoxClient.Controls.Add(Me.lblIdClient)
        Me.GroupBoxClient.Controls.Add(Me.txtIdClient)
        Me.GroupBoxClient.Controls.Add(Me.lblLibelleClient)
        Me.GroupBoxClient.Controls.Add(Me.txtLibelleClient)
        Me.GroupBoxClient.Controls.Add(Me.lblTypeClient)
        Me.GroupBoxClient.Controls.Add(Me.CboClientType1)
        Me.GroupBoxClient.Controls.Add(Me.lblSIRET)
        Me.GroupBoxClient.Controls.Add(Me.txtSIRET)
        Me.GroupBoxClient.Controls.Add(Me.lblSIREN)
        Me.GroupBoxClient.Controls.Add(Me.txtSIREN)
        Me.GroupBoxClient.Controls.Add(Me.lblSiteWeb)
        Me.GroupBoxClient.Controls.Add(Me.txtSiteWeb)
        Me.GroupBoxClient.Controls.Add(Me.lblRemarque)
        Me.GroupBoxClient.Controls.Add(Me.txtRemarque)
        Me.GroupBoxReduction.Controls.Add(Me.lblReductionLocation)
        Me.GroupBoxReduction.Controls.Add(Me.txtReductionLocation)
        Me.GroupBoxReduction.Controls.Add(Me.lblReductionLivraison)
        Me.GroupBoxReduction.Controls.Add(Me.txtReductionLivraison)
        Me.Controls.Add(Me.CtrlAdresseSimple1)
        Me.Controls.Add(Me.GroupBoxClient)
        Me.Controls.Add(Me.GroupBoxReduction)
        Me.Name = "CtrlClient"
        Me.Size = New System.Drawing.Size(945, 430)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxClient.ResumeLayout(False)
        Me.GroupBoxClient.PerformLayout()
        Me.GroupBoxReduction.ResumeLayout(False)
        Me.GroupBoxReduction.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxClient As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxReduction As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdClient As System.Windows.Forms.Label
    Friend WithEvents txtIdClient As System.Windows.Forms.TextBox
    Friend WithEvents lblLibelleClient As System.Windows.Forms.Label
    Public WithEvents txtLibelleClient As System.Windows.Forms.TextBox
    Friend WithEvents lblTypeClient As System.Windows.Forms.Label
    Public WithEvents CboClientType1 As galrarix.soltetia.UiLibForm.CboClientType
    Friend WithEvents lblSIRET As System.Windows.Forms.Label
    Friend WithEvents txtSIRET As System.Windows.Forms.TextBox
    Friend WithEvents lblSIREN As System.Windows.Forms.Label
    Friend WithEvents txtSIREN As System.Windows.Forms.TextBox
    Friend WithEvents lblSiteWeb As System.Windows.Forms.Label
    Friend WithEvents txtSiteWeb As System.Windows.Forms.TextBox
    Friend WithEvents lblRemarque As System.Windows.Forms.Label
    Friend WithEvents txtRemarque As System.Windows.Forms.TextBox
    Friend WithEvents lblReductionLocation As System.Windows.Forms.Label
    Friend WithEvents txtReductionLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblReductionLivraison As System.Windows.Forms.Label
    Friend WithEvents txtReductionLivraison As System.Windows.Forms.TextBox
    Friend WithEvents CtrlAdresseSimple1 As galrarix.soltetia.UiLibForm.CtrlAdresseSimple
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
