<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtrlBienImmoTab1
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLibelle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLibelle = New System.Windows.Forms.Label()
        Me.txtReference = New System.Windows.Forms.TextBox()
        Me.lblIdItem = New System.Windows.Forms.Label()
        Me.txtIdItem = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtnPhotoBien = New System.Windows.Forms.Button()
        Me.txtCheminPhotoBien = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtRemarque = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CboBienImmobilierType1 = New CboBienImmobilierType()
        Me.CboYesNoLoc1 = New CboYesNo()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(34, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 100
        Me.Label8.Text = "Type biens"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(514, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "Mettre en location"
        '
        'txtLibelle
        '
        Me.txtLibelle.Location = New System.Drawing.Point(101, 90)
        Me.txtLibelle.MaxLength = 50
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(495, 20)
        Me.txtLibelle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Référence"
        '
        'lblLibelle
        '
        Me.lblLibelle.AutoSize = True
        Me.lblLibelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLibelle.Location = New System.Drawing.Point(49, 93)
        Me.lblLibelle.Name = "lblLibelle"
        Me.lblLibelle.Size = New System.Drawing.Size(44, 13)
        Me.lblLibelle.TabIndex = 92
        Me.lblLibelle.Text = "Libellé"
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(101, 116)
        Me.txtReference.MaxLength = 100
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(181, 20)
        Me.txtReference.TabIndex = 3
        '
        'lblIdItem
        '
        Me.lblIdItem.AutoSize = True
        Me.lblIdItem.Location = New System.Drawing.Point(624, 90)
        Me.lblIdItem.Name = "lblIdItem"
        Me.lblIdItem.Size = New System.Drawing.Size(39, 13)
        Me.lblIdItem.TabIndex = 93
        Me.lblIdItem.Text = "Id Item"
        Me.lblIdItem.Visible = False
        '
        'txtIdItem
        '
        Me.txtIdItem.Location = New System.Drawing.Point(669, 87)
        Me.txtIdItem.Name = "txtIdItem"
        Me.txtIdItem.Size = New System.Drawing.Size(70, 20)
        Me.txtIdItem.TabIndex = 94
        Me.txtIdItem.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.BtnPhotoBien)
        Me.GroupBox1.Controls.Add(Me.txtCheminPhotoBien)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtRemarque)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblIdItem)
        Me.GroupBox1.Controls.Add(Me.CboBienImmobilierType1)
        Me.GroupBox1.Controls.Add(Me.txtIdItem)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtReference)
        Me.GroupBox1.Controls.Add(Me.lblLibelle)
        Me.GroupBox1.Controls.Add(Me.CboYesNoLoc1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtLibelle)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(823, 393)
        Me.GroupBox1.TabIndex = 103
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caractéristiques principales"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.aide_32
        Me.PictureBox1.Location = New System.Drawing.Point(707, 143)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 112
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Attention :  si vous utilisez LocaPlanning sur plusieurs postes, le fichier doit " &
        "être stocké" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sur un emplacement réseau accessible par l'ensemble des postes.")
        '
        'BtnPhotoBien
        '
        Me.BtnPhotoBien.Location = New System.Drawing.Point(612, 153)
        Me.BtnPhotoBien.Name = "BtnPhotoBien"
        Me.BtnPhotoBien.Size = New System.Drawing.Size(89, 23)
        Me.BtnPhotoBien.TabIndex = 111
        Me.BtnPhotoBien.Text = "Parcourir"
        Me.BtnPhotoBien.UseVisualStyleBackColor = True
        '
        'txtCheminPhotoBien
        '
        Me.txtCheminPhotoBien.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminPhotoBien.Location = New System.Drawing.Point(101, 155)
        Me.txtCheminPhotoBien.MaxLength = 300
        Me.txtCheminPhotoBien.Name = "txtCheminPhotoBien"
        Me.txtCheminPhotoBien.Size = New System.Drawing.Size(495, 20)
        Me.txtCheminPhotoBien.TabIndex = 110
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(20, 158)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(73, 13)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "Photo du bien"
        '
        'txtRemarque
        '
        Me.txtRemarque.Location = New System.Drawing.Point(101, 186)
        Me.txtRemarque.MaxLength = 500
        Me.txtRemarque.Multiline = True
        Me.txtRemarque.Name = "txtRemarque"
        Me.txtRemarque.Size = New System.Drawing.Size(716, 191)
        Me.txtRemarque.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 103
        Me.Label4.Text = "Remarque"
        '
        'CboBienImmobilierType1
        '
        Me.CboBienImmobilierType1.Location = New System.Drawing.Point(101, 49)
        Me.CboBienImmobilierType1.Name = "CboBienImmobilierType1"
        Me.CboBienImmobilierType1.ShowElementAucun = True
        Me.CboBienImmobilierType1.Size = New System.Drawing.Size(376, 23)
        Me.CboBienImmobilierType1.TabIndex = 0
        '
        'CboYesNoLoc1
        '
        Me.CboYesNoLoc1.Location = New System.Drawing.Point(612, 49)
        Me.CboYesNoLoc1.Name = "CboYesNoLoc1"
        Me.CboYesNoLoc1.Size = New System.Drawing.Size(127, 23)
        Me.CboYesNoLoc1.TabIndex = 2
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CtrlBienImmoTab1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "CtrlBienImmoTab1"
        Me.Size = New System.Drawing.Size(850, 413)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CboBienImmobilierType1 As CboBienImmobilierType
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboYesNoLoc1 As CboYesNo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLibelle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLibelle As System.Windows.Forms.Label
    Friend WithEvents txtReference As System.Windows.Forms.TextBox
    Friend WithEvents lblIdItem As System.Windows.Forms.Label
    Friend WithEvents txtIdItem As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents txtRemarque As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCheminPhotoBien As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents BtnPhotoBien As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
