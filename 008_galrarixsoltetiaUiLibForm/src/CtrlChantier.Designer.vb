<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlChantier
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtCodeAffaire = New System.Windows.Forms.TextBox()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.CboAgence1 = New galrarix.soltetia.UiLibForm.CboAgence()
        Me.CboClient1 = New galrarix.soltetia.UiLibForm.CboClient()
        Me.ChkEstActif = New System.Windows.Forms.CheckBox()
        Me.ChkEstArchive = New System.Windows.Forms.CheckBox()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Id"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Code affaire"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Libellé"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Agence"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Client"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Remarque"
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(104, 14)
        Me.txtId.MaxLength = 11
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(100, 20)
        Me.txtId.TabIndex = 0
        '
        'txtCodeAffaire
        '
        Me.txtCodeAffaire.Location = New System.Drawing.Point(104, 40)
        Me.txtCodeAffaire.MaxLength = 255
        Me.txtCodeAffaire.Name = "txtCodeAffaire"
        Me.txtCodeAffaire.Size = New System.Drawing.Size(301, 20)
        Me.txtCodeAffaire.TabIndex = 1
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(104, 66)
        Me.txtLibelle.MaxLength = 255
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(301, 20)
        Me.txtLibelle.TabIndex = 2
        '
        'CboAgence1
        '
        Me.CboAgence1.BlockEnvoiEvtCboSelected = False
        Me.CboAgence1.Location = New System.Drawing.Point(104, 92)
        Me.CboAgence1.Name = "CboAgence1"
        Me.CboAgence1.ShowElementAucun = False
        Me.CboAgence1.ShowTousLesElements = False
        Me.CboAgence1.Size = New System.Drawing.Size(301, 21)
        Me.CboAgence1.TabIndex = 3
        '
        'CboClient1
        '
        Me.CboClient1.Location = New System.Drawing.Point(104, 118)
        Me.CboClient1.Name = "CboClient1"
        Me.CboClient1.ShowElementAucun = True
        Me.CboClient1.ShowTousLesElements = False
        Me.CboClient1.Size = New System.Drawing.Size(301, 21)
        Me.CboClient1.TabIndex = 4
        '
        'ChkEstActif
        '
        Me.ChkEstActif.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEstActif.Location = New System.Drawing.Point(20, 145)
        Me.ChkEstActif.Name = "ChkEstActif"
        Me.ChkEstActif.Size = New System.Drawing.Size(99, 24)
        Me.ChkEstActif.TabIndex = 5
        Me.ChkEstActif.Text = "Actif"
        Me.ChkEstActif.UseVisualStyleBackColor = True
        '
        'ChkEstArchive
        '
        Me.ChkEstArchive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEstArchive.Location = New System.Drawing.Point(150, 145)
        Me.ChkEstArchive.Name = "ChkEstArchive"
        Me.ChkEstArchive.Size = New System.Drawing.Size(99, 24)
        Me.ChkEstArchive.TabIndex = 6
        Me.ChkEstArchive.Text = "Archivé"
        Me.ChkEstArchive.UseVisualStyleBackColor = True
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(104, 174)
        Me.txtRemarque.MaxLength = 4000
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(301, 109)
        Me.txtRemarque.TabIndex = 7
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CtrlChantier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtRemarque)
        Me.Controls.Add(Me.ChkEstArchive)
        Me.Controls.Add(Me.ChkEstActif)
        Me.Controls.Add(Me.CboClient1)
        Me.Controls.Add(Me.CboAgence1)
        Me.Controls.Add(Me.txtLibelle)
        Me.Controls.Add(Me.txtCodeAffaire)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "CtrlChantier"
        Me.Size = New System.Drawing.Size(426, 303)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtCodeAffaire As TextBox
    Friend WithEvents txtLibelle As TextBox
    Friend WithEvents CboAgence1 As CboAgence
    Friend WithEvents CboClient1 As CboClient
    Friend WithEvents ChkEstActif As CheckBox
    Friend WithEvents ChkEstArchive As CheckBox
    Friend WithEvents txtRemarque As TextBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
End Class
