<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlAdresseSimple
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
        Me.lblRue = New System.Windows.Forms.Label()
        Me.lblVille = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRue = New System.Windows.Forms.TextBox()
        Me.txtCP = New System.Windows.Forms.TextBox()
        Me.txtVille = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.GroupBoxAdresse = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboPays1 = New galrarix.soltetia.UiLibForm.CboPays()
        Me.CboDepartement1 = New galrarix.soltetia.UiLibForm.CboDepartement()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblIdAdresse = New System.Windows.Forms.Label()
        Me.txtIdAdresse = New System.Windows.Forms.TextBox()
        Me.CtrlInfosGPS1 = New galrarix.soltetia.UiLibForm.CtrlInfosGPS()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBoxAdresse.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRue
        '
        Me.lblRue.AutoSize = True
        Me.lblRue.Location = New System.Drawing.Point(20, 77)
        Me.lblRue.Name = "lblRue"
        Me.lblRue.Size = New System.Drawing.Size(27, 13)
        Me.lblRue.TabIndex = 0
        Me.lblRue.Text = "Rue"
        '
        'lblVille
        '
        Me.lblVille.AutoSize = True
        Me.lblVille.Location = New System.Drawing.Point(148, 142)
        Me.lblVille.Name = "lblVille"
        Me.lblVille.Size = New System.Drawing.Size(26, 13)
        Me.lblVille.TabIndex = 3
        Me.lblVille.Text = "Ville"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "CP"
        '
        'txtRue
        '
        Me.txtRue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRue.Location = New System.Drawing.Point(60, 74)
        Me.txtRue.Multiline = True
        Me.txtRue.Name = "txtRue"
        Me.txtRue.Size = New System.Drawing.Size(199, 55)
        Me.txtRue.TabIndex = 5
        '
        'txtCP
        '
        Me.txtCP.Location = New System.Drawing.Point(60, 139)
        Me.txtCP.Name = "txtCP"
        Me.txtCP.Size = New System.Drawing.Size(82, 20)
        Me.txtCP.TabIndex = 6
        '
        'txtVille
        '
        Me.txtVille.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVille.Location = New System.Drawing.Point(180, 139)
        Me.txtVille.Name = "txtVille"
        Me.txtVille.Size = New System.Drawing.Size(263, 20)
        Me.txtVille.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "N°"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(60, 48)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(64, 20)
        Me.txtNumero.TabIndex = 9
        '
        'GroupBoxAdresse
        '
        Me.GroupBoxAdresse.Controls.Add(Me.Label3)
        Me.GroupBoxAdresse.Controls.Add(Me.CboPays1)
        Me.GroupBoxAdresse.Controls.Add(Me.CboDepartement1)
        Me.GroupBoxAdresse.Controls.Add(Me.Label2)
        Me.GroupBoxAdresse.Controls.Add(Me.lblRue)
        Me.GroupBoxAdresse.Controls.Add(Me.Label1)
        Me.GroupBoxAdresse.Controls.Add(Me.lblIdAdresse)
        Me.GroupBoxAdresse.Controls.Add(Me.txtIdAdresse)
        Me.GroupBoxAdresse.Controls.Add(Me.txtRue)
        Me.GroupBoxAdresse.Controls.Add(Me.txtNumero)
        Me.GroupBoxAdresse.Controls.Add(Me.txtCP)
        Me.GroupBoxAdresse.Controls.Add(Me.Label4)
        Me.GroupBoxAdresse.Controls.Add(Me.txtVille)
        Me.GroupBoxAdresse.Controls.Add(Me.CtrlInfosGPS1)
        Me.GroupBoxAdresse.Controls.Add(Me.lblVille)
        Me.GroupBoxAdresse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxAdresse.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxAdresse.Name = "GroupBoxAdresse"
        Me.GroupBoxAdresse.Size = New System.Drawing.Size(465, 207)
        Me.GroupBoxAdresse.TabIndex = 10
        Me.GroupBoxAdresse.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Pays"
        '
        'CboPays1
        '
        Me.CboPays1.Location = New System.Drawing.Point(60, 166)
        Me.CboPays1.Name = "CboPays1"
        Me.CboPays1.ShowElementAucun = True
        Me.CboPays1.Size = New System.Drawing.Size(227, 23)
        Me.CboPays1.TabIndex = 14
        '
        'CboDepartement1
        '
        Me.CboDepartement1.Location = New System.Drawing.Point(60, 19)
        Me.CboDepartement1.Name = "CboDepartement1"
        Me.CboDepartement1.ShowElementAucun = True
        Me.CboDepartement1.Size = New System.Drawing.Size(199, 23)
        Me.CboDepartement1.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Dep"
        '
        'lblIdAdresse
        '
        Me.lblIdAdresse.AutoSize = True
        Me.lblIdAdresse.Location = New System.Drawing.Point(305, 116)
        Me.lblIdAdresse.Name = "lblIdAdresse"
        Me.lblIdAdresse.Size = New System.Drawing.Size(16, 13)
        Me.lblIdAdresse.TabIndex = 11
        Me.lblIdAdresse.Text = "Id"
        Me.lblIdAdresse.Visible = False
        '
        'txtIdAdresse
        '
        Me.txtIdAdresse.Location = New System.Drawing.Point(349, 113)
        Me.txtIdAdresse.Name = "txtIdAdresse"
        Me.txtIdAdresse.Size = New System.Drawing.Size(94, 20)
        Me.txtIdAdresse.TabIndex = 10
        Me.txtIdAdresse.Visible = False
        '
        'CtrlInfosGPS1
        '
        Me.CtrlInfosGPS1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlInfosGPS1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtrlInfosGPS1.Location = New System.Drawing.Point(265, 19)
        Me.CtrlInfosGPS1.Name = "CtrlInfosGPS1"
        Me.CtrlInfosGPS1.Size = New System.Drawing.Size(183, 98)
        Me.CtrlInfosGPS1.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlAdresseSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxAdresse)
        Me.Name = "CtrlAdresseSimple"
        Me.Size = New System.Drawing.Size(465, 207)
        Me.GroupBoxAdresse.ResumeLayout(False)
        Me.GroupBoxAdresse.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRue As System.Windows.Forms.Label
    Friend WithEvents lblVille As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRue As System.Windows.Forms.TextBox
    Friend WithEvents txtCP As System.Windows.Forms.TextBox
    Friend WithEvents txtVille As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxAdresse As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents CtrlInfosGPS1 As galrarix.soltetia.UiLibForm.CtrlInfosGPS
    Friend WithEvents lblIdAdresse As System.Windows.Forms.Label
    Friend WithEvents txtIdAdresse As System.Windows.Forms.TextBox
    Public WithEvents CboDepartement1 As galrarix.soltetia.UiLibForm.CboDepartement
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboPays1 As galrarix.soltetia.UiLibForm.CboPays

End Class
