<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlParamGenericItemLibelle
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
        Me.LabelChamp1 = New System.Windows.Forms.Label()
        Me.LabelChamp2 = New System.Windows.Forms.Label()
        Me.LabelChamp3 = New System.Windows.Forms.Label()
        Me.LabelChamp4 = New System.Windows.Forms.Label()
        Me.LabelChamp5 = New System.Windows.Forms.Label()
        Me.LabelChamp6 = New System.Windows.Forms.Label()
        Me.LabelChamp7 = New System.Windows.Forms.Label()
        Me.LabelChamp8 = New System.Windows.Forms.Label()
        Me.LabelNomGenericItem = New System.Windows.Forms.Label()
        Me.txtNomGenericItem = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp8 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp7 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp6 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp5 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp4 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp3 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp2 = New System.Windows.Forms.TextBox()
        Me.txtLibelleChamp1 = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIdKey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelChamp1
        '
        Me.LabelChamp1.AutoSize = True
        Me.LabelChamp1.Enabled = False
        Me.LabelChamp1.Location = New System.Drawing.Point(26, 101)
        Me.LabelChamp1.Name = "LabelChamp1"
        Me.LabelChamp1.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp1.TabIndex = 0
        Me.LabelChamp1.Text = "Nom propriété 1"
        '
        'LabelChamp2
        '
        Me.LabelChamp2.AutoSize = True
        Me.LabelChamp2.Enabled = False
        Me.LabelChamp2.Location = New System.Drawing.Point(26, 127)
        Me.LabelChamp2.Name = "LabelChamp2"
        Me.LabelChamp2.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp2.TabIndex = 1
        Me.LabelChamp2.Text = "Nom propriété 2"
        '
        'LabelChamp3
        '
        Me.LabelChamp3.AutoSize = True
        Me.LabelChamp3.Enabled = False
        Me.LabelChamp3.Location = New System.Drawing.Point(26, 153)
        Me.LabelChamp3.Name = "LabelChamp3"
        Me.LabelChamp3.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp3.TabIndex = 2
        Me.LabelChamp3.Text = "Nom propriété 3"
        '
        'LabelChamp4
        '
        Me.LabelChamp4.AutoSize = True
        Me.LabelChamp4.Enabled = False
        Me.LabelChamp4.Location = New System.Drawing.Point(26, 179)
        Me.LabelChamp4.Name = "LabelChamp4"
        Me.LabelChamp4.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp4.TabIndex = 3
        Me.LabelChamp4.Text = "Nom propriété 4"
        '
        'LabelChamp5
        '
        Me.LabelChamp5.AutoSize = True
        Me.LabelChamp5.Enabled = False
        Me.LabelChamp5.Location = New System.Drawing.Point(26, 205)
        Me.LabelChamp5.Name = "LabelChamp5"
        Me.LabelChamp5.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp5.TabIndex = 4
        Me.LabelChamp5.Text = "Nom propriété 5"
        '
        'LabelChamp6
        '
        Me.LabelChamp6.AutoSize = True
        Me.LabelChamp6.Enabled = False
        Me.LabelChamp6.Location = New System.Drawing.Point(26, 231)
        Me.LabelChamp6.Name = "LabelChamp6"
        Me.LabelChamp6.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp6.TabIndex = 5
        Me.LabelChamp6.Text = "Nom propriété 6"
        '
        'LabelChamp7
        '
        Me.LabelChamp7.AutoSize = True
        Me.LabelChamp7.Enabled = False
        Me.LabelChamp7.Location = New System.Drawing.Point(26, 257)
        Me.LabelChamp7.Name = "LabelChamp7"
        Me.LabelChamp7.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp7.TabIndex = 6
        Me.LabelChamp7.Text = "Nom propriété 7"
        '
        'LabelChamp8
        '
        Me.LabelChamp8.AutoSize = True
        Me.LabelChamp8.Enabled = False
        Me.LabelChamp8.Location = New System.Drawing.Point(26, 283)
        Me.LabelChamp8.Name = "LabelChamp8"
        Me.LabelChamp8.Size = New System.Drawing.Size(82, 13)
        Me.LabelChamp8.TabIndex = 7
        Me.LabelChamp8.Text = "Nom propriété 8"
        '
        'LabelNomGenericItem
        '
        Me.LabelNomGenericItem.AutoSize = True
        Me.LabelNomGenericItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNomGenericItem.Location = New System.Drawing.Point(12, 20)
        Me.LabelNomGenericItem.Name = "LabelNomGenericItem"
        Me.LabelNomGenericItem.Size = New System.Drawing.Size(120, 13)
        Me.LabelNomGenericItem.TabIndex = 16
        Me.LabelNomGenericItem.Text = "Libellé Généric Item"
        '
        'txtNomGenericItem
        '
        Me.txtNomGenericItem.Location = New System.Drawing.Point(151, 17)
        Me.txtNomGenericItem.MaxLength = 50
        Me.txtNomGenericItem.Name = "txtNomGenericItem"
        Me.txtNomGenericItem.Size = New System.Drawing.Size(194, 20)
        Me.txtNomGenericItem.TabIndex = 0
        '
        'txtLibelleChamp8
        '
        Me.txtLibelleChamp8.Enabled = False
        Me.txtLibelleChamp8.Location = New System.Drawing.Point(151, 280)
        Me.txtLibelleChamp8.MaxLength = 50
        Me.txtLibelleChamp8.Name = "txtLibelleChamp8"
        Me.txtLibelleChamp8.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp8.TabIndex = 33
        '
        'txtLibelleChamp7
        '
        Me.txtLibelleChamp7.Enabled = False
        Me.txtLibelleChamp7.Location = New System.Drawing.Point(151, 254)
        Me.txtLibelleChamp7.MaxLength = 50
        Me.txtLibelleChamp7.Name = "txtLibelleChamp7"
        Me.txtLibelleChamp7.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp7.TabIndex = 32
        '
        'txtLibelleChamp6
        '
        Me.txtLibelleChamp6.Enabled = False
        Me.txtLibelleChamp6.Location = New System.Drawing.Point(151, 228)
        Me.txtLibelleChamp6.MaxLength = 50
        Me.txtLibelleChamp6.Name = "txtLibelleChamp6"
        Me.txtLibelleChamp6.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp6.TabIndex = 31
        '
        'txtLibelleChamp5
        '
        Me.txtLibelleChamp5.Enabled = False
        Me.txtLibelleChamp5.Location = New System.Drawing.Point(151, 202)
        Me.txtLibelleChamp5.MaxLength = 50
        Me.txtLibelleChamp5.Name = "txtLibelleChamp5"
        Me.txtLibelleChamp5.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp5.TabIndex = 30
        '
        'txtLibelleChamp4
        '
        Me.txtLibelleChamp4.Enabled = False
        Me.txtLibelleChamp4.Location = New System.Drawing.Point(151, 176)
        Me.txtLibelleChamp4.MaxLength = 50
        Me.txtLibelleChamp4.Name = "txtLibelleChamp4"
        Me.txtLibelleChamp4.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp4.TabIndex = 29
        '
        'txtLibelleChamp3
        '
        Me.txtLibelleChamp3.Enabled = False
        Me.txtLibelleChamp3.Location = New System.Drawing.Point(151, 150)
        Me.txtLibelleChamp3.MaxLength = 50
        Me.txtLibelleChamp3.Name = "txtLibelleChamp3"
        Me.txtLibelleChamp3.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp3.TabIndex = 28
        '
        'txtLibelleChamp2
        '
        Me.txtLibelleChamp2.Enabled = False
        Me.txtLibelleChamp2.Location = New System.Drawing.Point(151, 124)
        Me.txtLibelleChamp2.MaxLength = 50
        Me.txtLibelleChamp2.Name = "txtLibelleChamp2"
        Me.txtLibelleChamp2.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp2.TabIndex = 27
        '
        'txtLibelleChamp1
        '
        Me.txtLibelleChamp1.Enabled = False
        Me.txtLibelleChamp1.Location = New System.Drawing.Point(151, 98)
        Me.txtLibelleChamp1.MaxLength = 50
        Me.txtLibelleChamp1.Name = "txtLibelleChamp1"
        Me.txtLibelleChamp1.Size = New System.Drawing.Size(194, 20)
        Me.txtLibelleChamp1.TabIndex = 26
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(332, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Id Key"
        Me.Label1.Visible = False
        '
        'txtIdKey
        '
        Me.txtIdKey.Location = New System.Drawing.Point(335, 65)
        Me.txtIdKey.Name = "txtIdKey"
        Me.txtIdKey.Size = New System.Drawing.Size(48, 20)
        Me.txtIdKey.TabIndex = 35
        Me.txtIdKey.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(26, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(241, 36)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Les champs ""libellé"",""référence"" et ""remarque""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "font déjà partie de" &
    " la fiche élément"
        '
        'CtrlParamGenericItemLibelle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIdKey)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLibelleChamp8)
        Me.Controls.Add(Me.txtLibelleChamp7)
        Me.Controls.Add(Me.txtLibelleChamp6)
        Me.Controls.Add(Me.txtLibelleChamp5)
        Me.Controls.Add(Me.txtLibelleChamp4)
        Me.Controls.Add(Me.txtLibelleChamp3)
        Me.Controls.Add(Me.txtLibelleChamp2)
        Me.Controls.Add(Me.txtLibelleChamp1)
        Me.Controls.Add(Me.txtNomGenericItem)
        Me.Controls.Add(Me.LabelNomGenericItem)
        Me.Controls.Add(Me.LabelChamp8)
        Me.Controls.Add(Me.LabelChamp7)
        Me.Controls.Add(Me.LabelChamp6)
        Me.Controls.Add(Me.LabelChamp5)
        Me.Controls.Add(Me.LabelChamp4)
        Me.Controls.Add(Me.LabelChamp3)
        Me.Controls.Add(Me.LabelChamp2)
        Me.Controls.Add(Me.LabelChamp1)
        Me.Name = "CtrlParamGenericItemLibelle"
        Me.Size = New System.Drawing.Size(397, 312)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelChamp1 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp2 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp3 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp4 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp5 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp6 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp7 As System.Windows.Forms.Label
    Friend WithEvents LabelChamp8 As System.Windows.Forms.Label
    Friend WithEvents LabelNomGenericItem As System.Windows.Forms.Label
    Friend WithEvents txtNomGenericItem As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp8 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp7 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp6 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp5 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp4 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp3 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLibelleChamp1 As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtIdKey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class
